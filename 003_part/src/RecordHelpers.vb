' Reads a fixed-size binary header into a ScanRecord, checks its fields, and turns the record's
' enumeration values into display text. TryReadHeader pins a byte buffer and marshals it into
' ScanRecord, ApplyXorKey XORs a buffer in place, and ValidateHeader throws at the first field
' outside its allowed range. Each Format function starts from the enumeration name passed through
' StripEnumPrefix and replaces it with pooled StringPool text where a case is listed, so unlisted
' values fall back to the name. ScanRecord decodes its UTF-16 byte blocks on demand and derives
' serial, cell-size and title values from its raw fields. BrushPalette holds shared grey
' ColorBrush objects whose pens and brushes are made lazily and released together by DisposeAll.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Everything in a Module is Shared, so the format functions and nested types are used without an
''' instance; the enumerations at the end supply the numbers that ScanRecord's I4 fields are read
''' into.
''' </summary>
Module RecordHelpers

    ''' <summary>
    ''' Highest supported header revision
    ''' </summary>
    Private Const CurrentVersion As UInteger = 2UI

    ''' <summary>
    ''' Removes the prefix in front of the first underscore of an enumeration name
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns></returns>
    Private Function StripEnumPrefix(ByVal source As String) As String
        ' value starts as the input, so a name without an underscore, or a failed split, comes
        ' back unchanged.
        Dim value As String = source
        Try
            ' Splitting on every underscore and blanking only the first piece keeps the later
            ' pieces: for "a_b_c" the pieces become "", "b" and "c".
            Dim parts() As String = source.Split("_"c)
            If parts.Length > 1 Then
                parts(0) = String.Empty
                ' Join puts the pooled separator between every piece, including after the blank
                ' first piece, so "a_b_c" yields the separator, "b", the separator again and "c",
                ' and the result starts with the separator.
                value = Join(parts, StringPool.ResolveString("", 60710))
            End If
        Catch ex As Exception
            ' With a null input Split throws, the exception is logged and Nothing is returned;
            ' every caller in this module passes an enumeration's ToString result.
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63616), "")
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Maps each named Classification value, 1 through 41 and 256, to pooled text; with no Case
    ''' Else, any other number read from a header, such as 0 or 42, yields an empty string rather
    ''' than the enumeration name that the Friend format functions fall back to.
    ''' </summary>
    Public Function FormatClassification(ByVal item As Classification) As String
        Dim text As String = String.Empty
        Try
            Select Case item
                Case Classification.Value1
                    text = StringPool.ResolveString("", 63064)
                Case Classification.Value2
                    text = StringPool.ResolveString("", 63313)
                Case Classification.Value3
                    text = StringPool.ResolveString("", 61313)
                Case Classification.Value4
                    text = StringPool.ResolveString("", 63258)
                Case Classification.Value5
                    text = StringPool.ResolveString("", 57464)
                Case Classification.Value6
                    text = StringPool.ResolveString("", 58273)
                Case Classification.Value7
                    text = StringPool.ResolveString("", 62858)
                Case Classification.Value8
                    text = StringPool.ResolveString("", 57992)
                Case Classification.Value9
                    text = StringPool.ResolveString("", 60519)
                Case Classification.Value10
                    text = StringPool.ResolveString("", 62348)
                Case Classification.Value11
                    text = StringPool.ResolveString("", 62347)
                Case Classification.Value12
                    text = StringPool.ResolveString("", 60428)
                Case Classification.Value13
                    text = StringPool.ResolveString("", 60795)
                Case Classification.Value14
                    text = StringPool.ResolveString("", 63636)
                Case Classification.Value15
                    text = StringPool.ResolveString("", 61946)
                Case Classification.Value16
                    text = StringPool.ResolveString("", 61089)
                Case Classification.Value17
                    text = StringPool.ResolveString("", 61896)
                Case Classification.Value18
                    text = StringPool.ResolveString("", 58578)
                Case Classification.Value19
                    text = StringPool.ResolveString("", 60235)
                Case Classification.Value20
                    text = StringPool.ResolveString("", 61784)
                Case Classification.Value21
                    text = StringPool.ResolveString("", 62227)
                Case Classification.Value22
                    text = StringPool.ResolveString("", 61970)
                Case Classification.Value23
                    text = StringPool.ResolveString("", 58691)
                Case Classification.Value24
                    text = StringPool.ResolveString("", 57602)
                Case Classification.Value25
                    text = StringPool.ResolveString("", 61911)
                Case Classification.Value26
                    text = StringPool.ResolveString("", 57376)
                Case Classification.Value27
                    text = StringPool.ResolveString("", 57603)
                Case Classification.Value28
                    text = StringPool.ResolveString("", 63090)
                Case Classification.Value29
                    text = StringPool.ResolveString("", 60761)
                Case Classification.Value30
                    text = StringPool.ResolveString("", 57859)
                Case Classification.Value31
                    text = StringPool.ResolveString("", 62271)
                Case Classification.Value32
                    text = StringPool.ResolveString("", 62678)
                Case Classification.Value33
                    text = StringPool.ResolveString("", 57637)
                Case Classification.Value34
                    text = StringPool.ResolveString("", 57867)
                Case Classification.Value35
                    text = StringPool.ResolveString("", 63468)
                Case Classification.Value36
                    text = StringPool.ResolveString("", 63349)
                Case Classification.Value37
                    text = StringPool.ResolveString("", 60520)
                Case Classification.Value38
                    text = StringPool.ResolveString("", 58968)
                Case Classification.Value39
                    text = StringPool.ResolveString("", 57420)
                Case Classification.Value40
                    text = StringPool.ResolveString("", 61177)
                Case Classification.Value41
                    text = StringPool.ResolveString("", 58001)
                ' Value256 is the one value outside the contiguous 1 to 41 run, matching the extra
                ' case ValidateHeader accepts for ItemClass.
                Case Classification.Value256
                    text = StringPool.ResolveString("", 58512)
            End Select
        Catch ex As Exception
            ' Resolving a text can fail inside the Try; the exception is logged and whatever text
            ' held at that point, usually the empty string, is returned.
            AppUtilities.LogException(ex, StringPool.ResolveString("", 59361), "")
        End Try
        Return text
    End Function

    ''' <summary>
    ''' Band has no pooled texts, so the result is the enumeration name itself, e.g. "Value4" for
    ''' Band.Value4; a number outside the enumeration comes back as its digits, e.g. 12 gives "12".
    ''' </summary>
    Friend Function FormatBand(ByVal item As Band) As String
        Return StripEnumPrefix(item.ToString())
    End Function

    ''' <summary>
    ''' Same as FormatBand, except that the name passes through StringCodec.Format with an empty
    ''' argument array, as the pooled texts elsewhere in this module do.
    ''' </summary>
    Friend Function FormatSource(ByVal item As Source) As String
        Return StringCodec.Format(StripEnumPrefix(item.ToString()), New String() {})
    End Function

    Friend Function FormatStatus(ByVal item As Status) As String
        ' The stripped name is the fallback; only Value2, Value3 and Value4 are replaced, so
        ' Value0, Value1, Value5 and unnamed numbers keep their names or digits before the final
        ' StringCodec.Format call.
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Status.Value2
                text = StringPool.ResolveString("", 62271)
            Case Status.Value3
                text = StringPool.ResolveString("", 58645)
            Case Status.Value4
                text = StringPool.ResolveString("", 63689)
        End Select
        Return StringCodec.Format(text, New String() {})
    End Function

    Friend Function FormatVariant(ByVal item As [Variant]) As String
        ' Variant texts are built from two parts: Value1 to Value4 share one pooled prefix and
        ' Value5 to Value44 share another, and each prefix is formatted through StringCodec before
        ' its own pooled suffix is appended unformatted; Value0 keeps its name.
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            ' A prefix is resolved and formatted again on every call; the cases differ only in the
            ' suffix id.
            Case [Variant].Value1
                text = StringCodec.Format(StringPool.ResolveString("", 59489), New String() {}) & StringPool.ResolveString("", 61959)
            Case [Variant].Value2
                text = StringCodec.Format(StringPool.ResolveString("", 59489), New String() {}) & StringPool.ResolveString("", 60827)
            Case [Variant].Value3
                text = StringCodec.Format(StringPool.ResolveString("", 59489), New String() {}) & StringPool.ResolveString("", 62802)
            Case [Variant].Value4
                text = StringCodec.Format(StringPool.ResolveString("", 59489), New String() {}) & StringPool.ResolveString("", 58637)
            Case [Variant].Value5
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58448)
            Case [Variant].Value6
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57369)
            Case [Variant].Value7
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58732)
            Case [Variant].Value8
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58437)
            Case [Variant].Value9
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61965)
            Case [Variant].Value10
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61055)
            Case [Variant].Value11
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58690)
            Case [Variant].Value12
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57431)
            Case [Variant].Value13
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58014)
            Case [Variant].Value14
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 63510)
            Case [Variant].Value15
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60974)
            Case [Variant].Value16
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60004)
            Case [Variant].Value17
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57420)
            Case [Variant].Value18
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 63412)
            Case [Variant].Value19
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60134)
            Case [Variant].Value20
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60271)
            Case [Variant].Value21
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57511)
            Case [Variant].Value22
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62340)
            Case [Variant].Value23
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57912)
            Case [Variant].Value24
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60272)
            Case [Variant].Value25
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58501)
            Case [Variant].Value26
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62800)
            Case [Variant].Value27
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61127)
            Case [Variant].Value28
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61059)
            Case [Variant].Value29
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 59953)
            Case [Variant].Value30
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 60163)
            Case [Variant].Value31
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62700)
            Case [Variant].Value32
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61964)
            Case [Variant].Value33
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61629)
            Case [Variant].Value34
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 59386)
            Case [Variant].Value35
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 59606)
            Case [Variant].Value36
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61701)
            Case [Variant].Value37
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62964)
            Case [Variant].Value38
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58681)
            Case [Variant].Value39
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 61573)
            Case [Variant].Value40
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 57612)
            Case [Variant].Value41
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62877)
            Case [Variant].Value42
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 62374)
            Case [Variant].Value43
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 58728)
            Case [Variant].Value44
                text = StringCodec.Format(StringPool.ResolveString("", 60934), New String() {}) & StringPool.ResolveString("", 63208)
        End Select
        Return text
    End Function

    Friend Function FormatZone(ByVal item As Zone) As String
        ' All four named Zone values are replaced, so the stripped name or digits only show for
        ' numbers outside 0 to 3.
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Zone.Value0
                text = StringPool.ResolveString("", 57621)
            Case Zone.Value1
                text = StringPool.ResolveString("", 63731)
            Case Zone.Value2
                text = StringPool.ResolveString("", 60507)
            Case Zone.Value3
                text = StringPool.ResolveString("", 58233)
        End Select
        Return text
    End Function

    Friend Function FormatSwitch(ByVal item As Switch) As String
        ' Off and On are formatted through StringCodec; any other stored number falls back to its
        ' digits from ToString.
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Switch.Off
                text = StringCodec.Format(StringPool.ResolveString("", 61280), New String() {})
            Case Switch.On
                text = StringCodec.Format(StringPool.ResolveString("", 63099), New String() {})
        End Select
        Return text
    End Function

    Friend Function FormatChannel(ByVal item As Channel) As String
        ' Channel.Value0 has no case and so displays as its name; Value1 to Value3 get pooled
        ' text.
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Channel.Value1
                text = StringPool.ResolveString("", 62194)
            Case Channel.Value2
                text = StringPool.ResolveString("", 58976)
            Case Channel.Value3
                text = StringPool.ResolveString("", 60899)
        End Select
        Return text
    End Function

    Friend Function FormatIndex(ByVal item As Index) As String
        ' Renders names of the form "NxM" as two numbers joined by a pooled separator; Value0 is
        ' skipped by the guard and keeps its name.
        Dim text As String = StripEnumPrefix(item.ToString())
        If item > Index.Value0 Then
            ' Only a split into exactly two pieces is rewritten; the current Value names contain
            ' no lowercase x, so they split into one piece and come back unchanged.
            Dim parts() As String = text.Split("x"c)
            If parts.Length = 2 Then
                ' Val reads the leading number of each piece, so a name such as "010x020" would
                ' become 10, the separator and 20, and a piece with no leading digits would become
                ' 0.
                text = CStr(Val(parts(0))) & StringPool.ResolveString("", 62960) & CStr(Val(parts(1)))
            End If
        End If
        Return text
    End Function

    ''' <summary>
    ''' Rank.Value0 is not listed and keeps its name; Value1 to Value6 get pooled text.
    ''' </summary>
    Friend Function FormatRank(ByVal item As Rank) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Rank.Value1
                text = StringPool.ResolveString("", 61791)
            Case Rank.Value2
                text = StringPool.ResolveString("", 62230)
            Case Rank.Value3
                text = StringPool.ResolveString("", 59933)
            Case Rank.Value4
                text = StringPool.ResolveString("", 62234)
            Case Rank.Value5
                text = StringPool.ResolveString("", 62108)
            Case Rank.Value6
                text = StringPool.ResolveString("", 59776)
        End Select
        Return text
    End Function

    ''' <summary>
    ''' Every named Region2 value except Value0 has a pooled text; Value0 shows its name and numbers
    ''' above 36 show their digits.
    ''' </summary>
    Friend Function FormatRegion(ByVal item As Region2) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Region2.Value1
                text = StringPool.ResolveString("", 59391)
            Case Region2.Value2
                text = StringPool.ResolveString("", 59984)
            Case Region2.Value3
                text = StringPool.ResolveString("", 61416)
            Case Region2.Value4
                text = StringPool.ResolveString("", 62227)
            Case Region2.Value5
                text = StringPool.ResolveString("", 59145)
            Case Region2.Value6
                text = StringPool.ResolveString("", 62097)
            Case Region2.Value7
                text = StringPool.ResolveString("", 60469)
            Case Region2.Value8
                text = StringPool.ResolveString("", 59545)
            Case Region2.Value9
                text = StringPool.ResolveString("", 62370)
            Case Region2.Value10
                text = StringPool.ResolveString("", 61248)
            Case Region2.Value11
                text = StringPool.ResolveString("", 63016)
            Case Region2.Value12
                text = StringPool.ResolveString("", 60783)
            Case Region2.Value13
                text = StringPool.ResolveString("", 62482)
            Case Region2.Value14
                text = StringPool.ResolveString("", 59182)
            Case Region2.Value15
                text = StringPool.ResolveString("", 59865)
            Case Region2.Value16
                text = StringPool.ResolveString("", 61137)
            Case Region2.Value17
                text = StringPool.ResolveString("", 58880)
            Case Region2.Value18
                text = StringPool.ResolveString("", 60956)
            Case Region2.Value19
                text = StringPool.ResolveString("", 58447)
            Case Region2.Value20
                text = StringPool.ResolveString("", 59994)
            Case Region2.Value21
                text = StringPool.ResolveString("", 58513)
            Case Region2.Value22
                text = StringPool.ResolveString("", 59637)
            Case Region2.Value23
                text = StringPool.ResolveString("", 60238)
            Case Region2.Value24
                text = StringPool.ResolveString("", 63521)
            Case Region2.Value25
                text = StringPool.ResolveString("", 60596)
            Case Region2.Value26
                text = StringPool.ResolveString("", 61712)
            Case Region2.Value27
                text = StringPool.ResolveString("", 61068)
            Case Region2.Value28
                text = StringPool.ResolveString("", 58409)
            Case Region2.Value29
                text = StringPool.ResolveString("", 62411)
            Case Region2.Value30
                text = StringPool.ResolveString("", 61338)
            Case Region2.Value31
                text = StringPool.ResolveString("", 61119)
            Case Region2.Value32
                text = StringPool.ResolveString("", 63210)
            Case Region2.Value33
                text = StringPool.ResolveString("", 58199)
            Case Region2.Value34
                text = StringPool.ResolveString("", 62647)
            Case Region2.Value35
                text = StringPool.ResolveString("", 59525)
            Case Region2.Value36
                text = StringPool.ResolveString("", 61371)
        End Select
        Return text
    End Function

    ''' <summary>
    ''' displayMode only affects Value0, where 1 selects a different pooled text from every other
    ''' mode, including the default 0. Cases match on the number, so the aliases in Code, which
    ''' share these numbers, get the same text; each of 0 to 23 appears exactly once, so the order
    ''' of the Case lines has no effect.
    ''' </summary>
    Friend Function FormatCode(ByVal item As Code, Optional ByVal displayMode As Integer = 0) As String
        ' Each Code value has several names, and Enum.ToString does not define which one it
        ' returns for a shared value; every named value is replaced below, so this fallback only
        ' shows for numbers outside 0 to 23.
        Dim text As String = StripEnumPrefix(item.ToString())
        Try
            Select Case item
                Case Code.Value0
                    If displayMode = 1 Then
                        text = StringPool.ResolveString("", 58805)
                    Else
                        text = StringPool.ResolveString("", 57490)
                    End If
                Case Code.Value1
                    text = StringPool.ResolveString("", 63325)
                Case Code.Value2
                    text = StringPool.ResolveString("", 58454)
                Case Code.Value19
                    text = StringPool.ResolveString("", 60895)
                Case Code.Value3
                    text = StringPool.ResolveString("", 61529)
                Case Code.Value4
                    text = StringPool.ResolveString("", 61879)
                Case Code.Value5
                    text = StringPool.ResolveString("", 60728)
                Case Code.Value16
                    text = StringPool.ResolveString("", 62007)
                Case Code.Value18
                    text = StringPool.ResolveString("", 59660)
                Case Code.Value6
                    text = StringPool.ResolveString("", 63454)
                Case Code.Value7
                    text = StringPool.ResolveString("", 63536)
                Case Code.Value14
                    text = StringPool.ResolveString("", 58377)
                Case Code.Value15
                    text = StringPool.ResolveString("", 59167)
                Case Code.Value8
                    text = StringPool.ResolveString("", 60254)
                Case Code.Value13
                    text = StringPool.ResolveString("", 58618)
                Case Code.Value9
                    text = StringPool.ResolveString("", 61131)
                Case Code.Value12
                    text = StringPool.ResolveString("", 59458)
                Case Code.Value17
                    text = StringPool.ResolveString("", 58607)
                Case Code.Value10
                    text = StringPool.ResolveString("", 63496)
                Case Code.Value21
                    text = StringPool.ResolveString("", 63488)
                Case Code.Value11
                    text = StringPool.ResolveString("", 61637)
                Case Code.Value20
                    text = StringPool.ResolveString("", 58975)
                Case Code.Value22
                    text = StringPool.ResolveString("", 61175)
                Case Code.Value23
                    text = StringPool.ResolveString("", 58373)
            End Select
        Catch ex As Exception
        End Try
        ' The Catch is empty, so a failure while resolving a text is silent and the stripped name
        ' is returned.
        Return text
    End Function

    Friend Function FormatSign(ByVal item As Sign) As String
        ' Sign has no pooled texts; the result is the name, or the digits for an unnamed number.
        Return StripEnumPrefix(item.ToString())
    End Function

    ''' <summary>
    ''' The text depends on the Code passed in with the orientation. Under Code.Value3 there are
    ''' only two outcomes, Value0 or anything else, including unnamed numbers. For every other code,
    ''' Value1 and Value2 get their own formatted texts and Value0 keeps its name.
    ''' </summary>
    Friend Function FormatOrientation(ByVal item As Orientation, ByVal codeValue As Code) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        If codeValue = Code.Value3 Then
            If item = Orientation.Value0 Then
                text = StringCodec.Format(StringPool.ResolveString("", 59949), New String() {})
            Else
                text = StringCodec.Format(StringPool.ResolveString("", 61452), New String() {})
            End If
        Else
            Select Case item
                Case Orientation.Value1
                    text = StringCodec.Format(StringPool.ResolveString("", 59404), New String() {})
                Case Orientation.Value2
                    text = StringCodec.Format(StringPool.ResolveString("", 60877), New String() {})
            End Select
        End If
        Return text
    End Function

    ''' <summary>
    ''' Setting.Value0 keeps its name; Value1 to Value4 map to pooled text without StringCodec
    ''' formatting.
    ''' </summary>
    Friend Function FormatSetting(ByVal item As Setting) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Setting.Value1
                text = StringPool.ResolveString("", 58376)
            Case Setting.Value2
                text = StringPool.ResolveString("", 57472)
            Case Setting.Value3
                text = StringPool.ResolveString("", 63549)
            Case Setting.Value4
                text = StringPool.ResolveString("", 59927)
        End Select
        Return text
    End Function

    ''' <summary>
    ''' Mark has no pooled texts; the result is the name, or the digits for an unnamed number.
    ''' </summary>
    Friend Function FormatMark(ByVal item As Mark) As String
        Return StripEnumPrefix(item.ToString())
    End Function

    ''' <summary>
    ''' Option.Value0 displays its name; only Value1 and Value2 are replaced.
    ''' </summary>
    Friend Function FormatOption(ByVal item As [Option]) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case [Option].Value1
                text = StringPool.ResolveString("", 63577)
            Case [Option].Value2
                text = StringPool.ResolveString("", 63399)
        End Select
        Return text
    End Function

    ''' <summary>
    ''' Same pattern as FormatOption: Choice.Value0 keeps its name, and only Value1 and Value2 get
    ''' pooled text.
    ''' </summary>
    Friend Function FormatChoice(ByVal item As Choice) As String
        Dim text As String = StripEnumPrefix(item.ToString())
        Select Case item
            Case Choice.Value1
                text = StringPool.ResolveString("", 62236)
            Case Choice.Value2
                text = StringPool.ResolveString("", 59675)
        End Select
        Return text
    End Function

    ''' <summary>
    ''' Layout names contain no underscore, so Single, Double and Custom pass through
    ''' StripEnumPrefix unchanged before StringCodec.Format.
    ''' </summary>
    Friend Function FormatLayout(ByVal item As Layout) As String
        Return StringCodec.Format(StripEnumPrefix(item.ToString()), New String() {})
    End Function

    ''' <summary>
    ''' Copies the raw header bytes into a record
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="record"></param>
    ''' <returns></returns>
    Public Function TryReadHeader(ByRef data As Byte(), ByRef record As ScanRecord) As Boolean
        ' GCHandle is a structure, so before Alloc succeeds it holds its default value, whose
        ' IsAllocated is False; the Finally block relies on that when Alloc itself throws.
        Dim handle As GCHandle
        Dim result As Boolean = False
        Try
            ' Pinning stops the garbage collector from moving the array while PtrToStructure reads
            ' from its address. The buffer must hold at least ScanRecord's marshalled size, which
            ' the field offsets put at 6300 bytes (Scale at 6296 plus 4).
            handle = GCHandle.Alloc(data, GCHandleType.Pinned)
            ' PtrToStructure builds a new ScanRecord by copying each field from the pinned bytes
            ' according to its MarshalAs attribute: I4 and R4 fields take 4 bytes, R8 fields 8,
            ' Bool fields 4 bytes with any nonzero value read as True, and each ByValArray field a
            ' new array of its SizeConst bytes.
            record = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), GetType(ScanRecord)), ScanRecord)
            ' Freeing here on the success path leaves IsAllocated False, so the Finally block does
            ' not free the handle a second time.
            handle.Free()
            result = True
        Catch ex As Exception
            ' On any failure the message is echoed, record keeps whatever the caller passed in,
            ' and False is returned; data itself is only pinned and read, never reassigned.
            AppUtilities.Echo(ex.Message)
        Finally
            If handle.IsAllocated Then
                handle.Free()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' XORs each byte of data in place with a repeating key built from a pooled string; XOR is its
    ''' own inverse, so a second call with the same key restores the original bytes.
    ''' </summary>
    Public Sub ApplyXorKey(ByVal data As Byte())
        Dim key As String = StringPool.ResolveString("", 58733)
        ' keyLength counts characters, while keyBytes holds two bytes per character under UTF-16,
        ' so i Mod keyLength cycles through the first keyLength bytes of keyBytes: with a
        ' three-character key, bytes 0, 1 and 2 are used. Changing either length changes the
        ' output, and stored data would then no longer decode the same way.
        Dim keyLength As Integer = Len(key)
        Dim keyBytes As Byte() = Encoding.Unicode.GetBytes(key)
        ' The loop runs once per data byte, so an empty array is left untouched.
        For i As Integer = 0 To data.Length - 1
            data(i) = data(i) Xor keyBytes(i Mod keyLength)
        Next
    End Sub

    ''' <summary>
    ''' Checks a marshalled ScanRecord field by field and throws an Exception with a pooled,
    ''' formatted message at the first field out of range. It never returns False, so callers must
    ''' catch to learn which rule failed; True means every check below passed.
    ''' </summary>
    Public Function ValidateHeader(ByVal record As ScanRecord, ByVal fileLength As UInteger, ByVal dataOffset As UInteger) As Boolean
        Dim parsedId As Guid
        ' Guid is the text decoded from the 72-byte field, at most 36 UTF-16 characters, which is
        ' exactly a hyphenated GUID of 32 hex digits and four hyphens; braced forms need 38
        ' characters and cannot fit.
        If Not Guid.TryParse(record.Guid, parsedId) Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 61373), New String() {}))
        End If
        ' Both comparisons are strict, so a date exactly on either bound passes. If the stored
        ' double is outside the range that Date.FromOADate accepts, the ArgumentException from
        ' RecordDate escapes here in place of the pooled message.
        If record.RecordDate < New Date(2010, 1, 1) OrElse record.RecordDate > New Date(2100, 1, 1) Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 63735), New String() {}))
        End If
        ' RoundedTotal must equal the bytes after dataOffset: fileLength 10000 with dataOffset
        ' 6300 requires a stored total that rounds to 3700. The subtraction is in UInteger, so a
        ' dataOffset larger than fileLength raises an OverflowException under Visual Basic's
        ' default overflow checking.
        If record.RoundedTotal <> fileLength - dataOffset Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 62842), New String() {}))
        End If
        ' CurrentVersion is 2, so revisions 0, 1 and 2 pass and 3 or more are rejected.
        If record.Revision > CurrentVersion Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 60726), New String() {}))
        End If
        ' A header that declares no segments is rejected.
        If record.SegmentCount = 0 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 61501), New String() {}))
        End If
        ' Polarity must be 1 or 2, Forward or Reverse; Inches is the same number as Reverse and
        ' passes too.
        If record.Polarity < LengthUnit.Forward OrElse record.Polarity > LengthUnit.Reverse Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 63253), New String() {}))
        End If
        ' Group is unsigned, so this rejects 0 to 5 and accepts 6 and above, with no upper limit.
        If record.Group < 6 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 58858), New String() {}))
        End If
        ' Grade must be 0 to 5; the ReferenceNumber check below can narrow this further.
        If record.Grade < Level.Value0 OrElse record.Grade > Level.Value5 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 58279), New String() {}))
        End If
        ' A record passes only when it is sealed and not voided; both flags are 4-byte BOOL
        ' values, where any nonzero value reads as True.
        If Not record.IsSealed Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 62000), New String() {}))
        End If
        If record.IsVoided Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 61275), New String() {}))
        End If
        ' A nonzero ReferenceNumber must have exactly six decimal digits, 100000 to 999999: 99999
        ' has five and fails, and 1000000 has seven and fails.
        If record.ReferenceNumber > 0 Then
            If CStr(record.ReferenceNumber).Length <> 6 Then
                Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 57375), New String() {}))
            End If
        Else
            ' With ReferenceNumber 0, Grade must be Value0 or Value1, so a record with no
            ' reference and Grade 3 is rejected here even though it passed the general grade
            ' range.
            If record.Grade < Level.Value0 OrElse record.Grade > Level.Value1 Then
                Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 60587), New String() {}))
            End If
        End If
        ' Rejecting zero counts also keeps the CellWidth and CellHeight divisions away from zero
        ' for any record that validates.
        If record.ColumnCount = 0 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 58427), New String() {}))
        End If
        If record.RowCount = 0 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 59845), New String() {}))
        End If
        ' Width and Height must be above 0 and at most 3200.
        If record.Width = 0 OrElse record.Width > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 59423), New String() {}))
        End If
        If record.Height = 0 OrElse record.Height > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 62484), New String() {}))
        End If
        ' ItemClass must be 1 to 41 or exactly 256, the same set FormatClassification names; 0, 42
        ' or 255 are rejected.
        If record.ItemClass < Classification.Value1 OrElse record.ItemClass > Classification.Value41 Then
            If record.ItemClass <> Classification.Value256 Then
                Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 61384), New String() {}))
            End If
        End If
        ' ScanMode must be Value1 or Value2.
        If record.ScanMode < Mode.Value1 OrElse record.ScanMode > Mode.Value2 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 59772), New String() {}))
        End If
        ' Margins and pitches share one range, 0 to 3200 inclusive; unlike Width and Height, zero
        ' is allowed.
        If record.LeftMargin < 0 OrElse record.LeftMargin > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 61625), New String() {}))
        End If
        If record.TopMargin < 0 OrElse record.TopMargin > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 60910), New String() {}))
        End If
        If record.RightMargin < 0 OrElse record.RightMargin > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 62258), New String() {}))
        End If
        If record.BottomMargin < 0 OrElse record.BottomMargin > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 59493), New String() {}))
        End If
        If record.HorizontalPitch < 0 OrElse record.HorizontalPitch > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 57425), New String() {}))
        End If
        If record.VerticalPitch < 0 OrElse record.VerticalPitch > 3200 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 58834), New String() {}))
        End If
        ' Alignment must be one of its four named values, 0 to 3.
        If record.Alignment < Alignment.Value0 OrElse record.Alignment > Alignment.Value3 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 57996), New String() {}))
        End If
        ' Tolerance may be 0 to 0.5 inclusive; 0.5 converts exactly between Single and Double, so
        ' 0.5 itself passes.
        If record.Tolerance < 0 OrElse record.Tolerance > 0.5 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 60846), New String() {}))
        End If
        ' Iterations must be 3 to 32 inclusive.
        If record.Iterations < 3 OrElse record.Iterations > 32 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 60599), New String() {}))
        End If
        ' Angle must be at least 0 and at most 359.9, so 360 is rejected rather than wrapped to 0.
        If record.Angle < 0 OrElse record.Angle > 359.9 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 62201), New String() {}))
        End If
        ' Opacity is a fraction from 0 to 1 inclusive.
        If record.Opacity < 0 OrElse record.Opacity > 1 Then
            Throw New Exception(StringCodec.Format(StringPool.ResolveString("", 63476), New String() {}))
        End If
        ' Reached only when no check threw.
        Return True
    End Function

    ' Sequential with Pack 1: the fields follow each other without gaps, so each lies at its FieldOffset when
    ' marshalled, while the byte arrays may sit where a 64-bit runtime needs them.
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Friend Structure ScanRecord
        ''' <summary>
        ''' UInteger fields are marshalled as I4, a signed 32-bit type, and take the same four
        ''' bytes, so values above Int32.MaxValue round-trip as the same bit pattern.
        ''' </summary>
        <FieldOffset(0), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly RecordId As UInteger
        ''' <summary>
        ''' 72 bytes of UTF-16 text, decoded through the Guid property.
        ''' </summary>
        <FieldOffset(4), MarshalAs(UnmanagedType.ByValArray, SizeConst:=72)>
        Private guidBytes As Byte()
        ''' <summary>
        ''' The two R8 fields take 8 bytes each, which is why Revision starts at 92: 76 + 8 = 84 for
        ''' the total, and 84 + 8 = 92.
        ''' </summary>
        <FieldOffset(76), MarshalAs(UnmanagedType.R8)>
        Private recordDateValue As Double
        <FieldOffset(84), MarshalAs(UnmanagedType.R8)>
        Private totalValue As Double
        <FieldOffset(92), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Revision As UInteger
        <FieldOffset(96), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly SegmentCount As UInteger
        <FieldOffset(100), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Polarity As LengthUnit
        <FieldOffset(104), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Group As UInteger
        <FieldOffset(108), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Part As UInteger
        <FieldOffset(112), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Sequence As UInteger
        <FieldOffset(116), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Check As UInteger
        <FieldOffset(120), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Grade As Level
        ''' <summary>
        ''' Bool fields use the 4-byte UnmanagedType.Bool, so each takes four bytes like the I4
        ''' fields: IsSealed at 124, IsVoided at 128.
        ''' </summary>
        <FieldOffset(124), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly IsSealed As Boolean
        <FieldOffset(128), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly IsVoided As Boolean
        <FieldOffset(132), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ReferenceNumber As UInteger
        <FieldOffset(136), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ColumnCount As UInteger
        <FieldOffset(140), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly RowCount As UInteger
        <FieldOffset(144), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Width As Single
        <FieldOffset(148), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Height As Single
        <FieldOffset(152), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ItemClass As Classification
        <FieldOffset(156), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ScanMode As Mode
        <FieldOffset(160), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly LeftMargin As Single
        <FieldOffset(164), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly TopMargin As Single
        <FieldOffset(168), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly RightMargin As Single
        <FieldOffset(172), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly BottomMargin As Single
        <FieldOffset(176), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly HorizontalPitch As Single
        <FieldOffset(180), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly VerticalPitch As Single
        <FieldOffset(184), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Alignment As Alignment
        <FieldOffset(188), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Tolerance As Single
        <FieldOffset(192), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Iterations As UInteger
        <FieldOffset(196), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Angle As Single
        <FieldOffset(200), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Opacity As Single
        <FieldOffset(204), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly IsInverted As Boolean
        <FieldOffset(208), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Shading As Toggle
        ''' <summary>
        ''' Each 512-byte text block holds up to 256 UTF-16 characters, and the next field begins
        ''' 512 bytes later: 212 + 512 = 724.
        ''' </summary>
        <FieldOffset(212), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private primaryBytes As Byte()
        <FieldOffset(724), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private secondaryBytes As Byte()
        <FieldOffset(1236), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private contactBytes As Byte()
        <FieldOffset(1748), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private memoBytes As Byte()
        <FieldOffset(2260), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private tagBytes As Byte()
        <FieldOffset(2772), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private extraBytes As Byte()
        ''' <summary>
        ''' ProcessStage is the only public field declared without ReadOnly; the Stage property
        ''' returns it.
        ''' </summary>
        <FieldOffset(3284), MarshalAs(UnmanagedType.I4)>
        Public ProcessStage As Stage
        ''' <summary>
        ''' summaryBytes is 72 bytes, so IsPrinted follows at 3288 + 72 = 3360.
        ''' </summary>
        <FieldOffset(3288), MarshalAs(UnmanagedType.ByValArray, SizeConst:=72)>
        Private summaryBytes As Byte()
        <FieldOffset(3360), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly IsPrinted As Boolean
        <FieldOffset(3364), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private labelBytes As Byte()
        ''' <summary>
        ''' The 256-byte blocks hold up to 128 UTF-16 characters.
        ''' </summary>
        <FieldOffset(3876), MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Private captionBytes As Byte()
        <FieldOffset(4132), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly PageLayout As Layout
        <FieldOffset(4136), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly LeftOffset As Integer
        <FieldOffset(4140), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly TopOffset As Integer
        <FieldOffset(4144), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly PageNumber As Integer
        <FieldOffset(4148), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ResultCode As Code
        <FieldOffset(4152), MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Private noteBytes As Byte()
        <FieldOffset(4408), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Marking As Mark
        <FieldOffset(4412), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly SecondaryLayout As Layout
        <FieldOffset(4416), MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Private footerBytes As Byte()
        <FieldOffset(4672), MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Private referenceBytes As Byte()
        <FieldOffset(4928), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly SignState As Sign
        <FieldOffset(4932), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private commentBytes As Byte()
        <FieldOffset(5444), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Weight As Single
        <FieldOffset(5448), MarshalAs(UnmanagedType.ByValArray, SizeConst:=512)>
        Private remarkBytes As Byte()
        <FieldOffset(5960), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Threshold As Single
        <FieldOffset(5964), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly PageOrientation As Orientation
        <FieldOffset(5968), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Selection As Choice
        <FieldOffset(5972), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Priority As Rank
        <FieldOffset(5976), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ItemIndex As Index
        <FieldOffset(5980), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly ItemStatus As Status
        <FieldOffset(5984), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Variety As [Variant]
        <FieldOffset(5988), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Section As Zone
        <FieldOffset(5992), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly SwitchState As Switch
        <FieldOffset(5996), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Origin As Source
        <FieldOffset(6000), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly BandLevel As Band
        <FieldOffset(6004), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly HasBorder As Boolean
        <FieldOffset(6008), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Route As Channel
        <FieldOffset(6012), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Preference As Setting
        <FieldOffset(6016), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly District As Region2
        <FieldOffset(6020), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Count As Integer
        <FieldOffset(6024), MarshalAs(UnmanagedType.Bool)>
        Public ReadOnly IsLocked As Boolean
        <FieldOffset(6028), MarshalAs(UnmanagedType.I4)>
        Public ReadOnly Preset As [Option]
        <FieldOffset(6032), MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)>
        Private detailBytes As Byte()
        <FieldOffset(6288), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Gain As Single
        <FieldOffset(6292), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Offset As Single
        ''' <summary>
        ''' Scale is the last field, so the marshalled layout ends at 6296 + 4 = 6300 bytes, the
        ''' size TryReadHeader reads.
        ''' </summary>
        <FieldOffset(6296), MarshalAs(UnmanagedType.R4)>
        Public ReadOnly Scale As Single

        ''' <summary>
        ''' Rebuilds a decoded text from pooled labels, separators and its two pieces, in order,
        ''' when the text contains the pooled marker and splits on tabs into exactly two pieces. Any
        ''' other text, including one with two or more tabs, comes back unchanged.
        ''' </summary>
        Private Function SplitTabbedText(ByVal source As String) As String
            Dim value As String = source
            Try
                If source.Contains(StringPool.ResolveString("", 62699)) Then
                    ' The marker test uses the pooled string, while the split always uses a tab
                    ' character, so both conditions must hold for the rewrite.
                    Dim parts() As String = value.Split(ControlChars.Tab)
                    If parts.Length = 2 Then
                        value = StringPool.ResolveString("", 63619) & StringPool.ResolveString("", 60710) & parts(0) & StringPool.ResolveString("", 59433) & StringCodec.Format(StringPool.ResolveString("", 57480), New String() {}) & StringPool.ResolveString("", 60710) & parts(1)
                    End If
                End If
            Catch ex As Exception
                ' A failure is logged, and the text as decoded is returned.
                AppUtilities.LogException(ex, StringPool.ResolveString("", 59883), "")
            End Try
            Return value
        End Function

        ''' <summary>
        ''' Label and the other plain text properties decode their block each time they are read, so
        ''' every access repeats the UTF-16 decode.
        ''' </summary>
        Public ReadOnly Property Label As String
            Get
                Return ReadText(labelBytes)
            End Get
        End Property

        ''' <summary>
        ''' Caption, DetailLine, NoteLine and FooterLine pass their decoded text through
        ''' SplitTabbedText; the other text properties return it as decoded.
        ''' </summary>
        Public ReadOnly Property Caption As String
            Get
                Return SplitTabbedText(ReadText(captionBytes))
            End Get
        End Property

        Public ReadOnly Property DetailLine As String
            Get
                Return SplitTabbedText(ReadText(detailBytes))
            End Get
        End Property

        Public ReadOnly Property NoteLine As String
            Get
                Return SplitTabbedText(ReadText(noteBytes))
            End Get
        End Property

        Public ReadOnly Property FooterLine As String
            Get
                Return SplitTabbedText(ReadText(footerBytes))
            End Get
        End Property

        Public ReadOnly Property Comment As String
            Get
                Return ReadText(commentBytes)
            End Get
        End Property

        Public ReadOnly Property Reference As String
            Get
                Return ReadText(referenceBytes)
            End Get
        End Property

        Public ReadOnly Property Remark As String
            Get
                Return ReadText(remarkBytes)
            End Get
        End Property

        ' The record's date, kept as an OLE Automation date.
        Public ReadOnly Property RecordDate As Date
            Get
                ' Date.FromOADate throws ArgumentException for a double outside the range it
                ' accepts, and ValidateHeader lets that exception through unchanged.
                Return Date.FromOADate(recordDateValue)
            End Get
        End Property

        Public ReadOnly Property Guid As String
            Get
                Return ReadText(guidBytes)
            End Get
        End Property

        Public ReadOnly Property RoundedTotal As ULong
            Get
                ' CULng rounds to the nearest whole number, with ties going to the even number:
                ' 3700.4 and 3700.5 both give 3700, while 3701.5 gives 3702. A total that rounds
                ' below zero throws OverflowException.
                Return CULng(totalValue)
            End Get
        End Property

        Public ReadOnly Property SecondaryText As String
            Get
                Return ReadText(secondaryBytes)
            End Get
        End Property

        Public ReadOnly Property PrimaryText As String
            Get
                Return ReadText(primaryBytes)
            End Get
        End Property

        Public ReadOnly Property Contact As String
            Get
                Return ReadText(contactBytes)
            End Get
        End Property

        Public ReadOnly Property Memo As String
            Get
                Return ReadText(memoBytes)
            End Get
        End Property

        Public ReadOnly Property Tag As String
            Get
                Return ReadText(tagBytes)
            End Get
        End Property

        Public ReadOnly Property Extra As String
            Get
                Return ReadText(extraBytes)
            End Get
        End Property

        Public ReadOnly Property Summary As String
            Get
                Return ReadText(summaryBytes)
            End Get
        End Property

        ''' <summary>
        ''' Returns the public ProcessStage field; both read the same value.
        ''' </summary>
        Public ReadOnly Property Stage As Stage
            Get
                Return ProcessStage
            End Get
        End Property

        ''' <summary>
        ''' Returns the IsPrinted flag under another name; both read the same field.
        ''' </summary>
        Public ReadOnly Property SVGDataLoaded As Boolean
            Get
                Return IsPrinted
            End Get
        End Property

        ''' <summary>
        ''' Returns SwitchState under another name; both read the same field.
        ''' </summary>
        Public ReadOnly Property SwitchMode As Switch
            Get
                Return SwitchState
            End Get
        End Property

        ''' <summary>
        ''' Decodes little-endian UTF-16 and keeps only the text before the first pooled terminator,
        ''' ignoring the rest of the fixed block. A Nothing array, as in a ScanRecord created with
        ''' New rather than by marshalling, and an empty array both give an empty string.
        ''' </summary>
        Private Function ReadText(ByVal data As Byte()) As String
            Dim value As String
            If data Is Nothing Then
                value = String.Empty
            ElseIf data.Length = 0 Then
                value = String.Empty
            Else
                ' A 512-byte block with no terminator decodes to all 256 characters.
                Dim text As String = Encoding.Unicode.GetString(data)
                ' IndexOf with a string argument compares using the current culture.
                Dim position As Integer = text.IndexOf(StringPool.ResolveString("", 63234))
                If position >= 0 Then
                    text = text.Substring(0, position)
                End If
                value = text
            End If
            Return value
        End Function

        ''' <summary>
        ''' Starts from Group, Part, Sequence and Check joined by a pooled separator. When Part and
        ''' Check, each formatted with a pooled format string, together give exactly six characters,
        ''' the value becomes Group followed by those six characters in three pairs, and Sequence is
        ''' left out; if they formatted as "123" and "456", the result is Group, "12", "34" and
        ''' "56".
        ''' </summary>
        Public ReadOnly Property SerialCode As String
            Get
                Dim value As String = CStr(Group) & StringPool.ResolveString("", 60747) & CStr(Part) & StringPool.ResolveString("", 60747) & CStr(Sequence) & StringPool.ResolveString("", 60747) & CStr(Check)
                Try
                    Dim digits As String = Part.ToString(StringPool.ResolveString("", 60988)) & Check.ToString(StringPool.ResolveString("", 60988))
                    If digits.Length = 6 Then
                        value = CStr(Group) & StringPool.ResolveString("", 60747) & digits.Substring(0, 2) & StringPool.ResolveString("", 60747) & digits.Substring(2, 2) & StringPool.ResolveString("", 60747) & digits.Substring(4, 2)
                    End If
                Catch ex As Exception
                    ' A failing format string is logged, and the plain four-part value is
                    ' returned.
                    AppUtilities.LogException(ex, StringPool.ResolveString("", 58864), "")
                End Try
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Divides the width left after both margins and the gaps between cells by RowCount: Width
        ''' 210, LeftMargin 10, RightMargin 10, RowCount 3 and HorizontalPitch 5 give (210 - 10 - 10
        ''' - 2 * 5) / 3 = 60. CLng keeps RowCount - 1 from wrapping when RowCount is 0.
        ''' </summary>
        Public ReadOnly Property CellWidth As Single
            Get
                Dim value As Single = 0
                Try
                    ' The arithmetic is floating point, so RowCount 0 gives infinity or NaN rather
                    ' than an exception, and the Catch never sees it.
                    value = (Width - LeftMargin - RightMargin - (CLng(RowCount) - 1L) * HorizontalPitch) / RowCount
                Catch ex As Exception
                    AppUtilities.LogException(ex, StringPool.ResolveString("", 60987), "")
                End Try
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Mirrors CellWidth vertically, using ColumnCount with TopMargin, BottomMargin and
        ''' VerticalPitch: Height 297, margins 15 and 12, ColumnCount 5 and VerticalPitch 3 give
        ''' (297 - 15 - 12 - 4 * 3) / 5 = 51.6.
        ''' </summary>
        Public ReadOnly Property CellHeight As Single
            Get
                Dim value As Single = 0
                Try
                    value = (Height - TopMargin - BottomMargin - (CLng(ColumnCount) - 1L) * VerticalPitch) / ColumnCount
                Catch ex As Exception
                    AppUtilities.LogException(ex, StringPool.ResolveString("", 61138), "")
                End Try
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Joins PrimaryText and SecondaryText with a pooled separator only when both are
        ''' non-empty, cuts the result to 64 characters plus a pooled suffix, and substitutes a
        ''' pooled default when both are empty. A 40-character primary and a 30-character secondary
        ''' give 70 characters plus the separator, of which only the first 64 are kept.
        ''' </summary>
        Public ReadOnly Property DisplayTitle As String
            Get
                Dim value As String = String.Empty
                Try
                    value = PrimaryText
                    If value.Length > 0 AndAlso SecondaryText.Length > 0 Then
                        value &= StringPool.ResolveString("", 59433)
                    End If
                    value &= SecondaryText
                    ' The 64-character cut counts the separator, so it can fall inside
                    ' SecondaryText or inside the separator itself.
                    If value.Length > 64 Then
                        value = value.Substring(0, 64) & StringPool.ResolveString("", 60358)
                    End If
                    ' value can only be empty here when both texts are empty, because the
                    ' separator is added only when both are present.
                    If value = String.Empty Then
                        value = StringPool.ResolveString("", 61624)
                    End If
                Catch ex As Exception
                    AppUtilities.LogException(ex, StringPool.ResolveString("", 59338), "")
                End Try
                Return value
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Holds one shared set of opaque grey ColorBrush objects, built when the class is first used;
    ''' the properties return those same instances, so every caller shares their cached Pen and
    ''' SolidBrush objects.
    ''' </summary>
    Friend Class BrushPalette
        ''' <summary>
        ''' The single-byte constructor makes a grey with equal red, green and blue: 51 gives
        ''' RGB(51, 51, 51), whose HtmlColor is "#333333".
        ''' </summary>
        Private Shared slateBrush As New ColorBrush(51)
        Private Shared mistBrush As New ColorBrush(153)
        Private Shared sandBrush As New ColorBrush(221)
        Private Shared clayBrush As New ColorBrush(175)
        Private Shared greyBrush As New ColorBrush(128)
        Private Shared ivoryBrush As New ColorBrush(247)
        Private Shared linenBrush As New ColorBrush(213)
        ''' <summary>
        ''' Five greys rising from 188 to 241, lightest last.
        ''' </summary>
        Private Shared rampBrushes As ColorBrush() = New ColorBrush() {New ColorBrush(188), New ColorBrush(205), New ColorBrush(220), New ColorBrush(232), New ColorBrush(241)}

        Public Shared ReadOnly Property Slate As ColorBrush
            Get
                Return slateBrush
            End Get
        End Property

        Public Shared ReadOnly Property Mist As ColorBrush
            Get
                Return mistBrush
            End Get
        End Property

        Public Shared ReadOnly Property Sand As ColorBrush
            Get
                Return sandBrush
            End Get
        End Property

        Public Shared ReadOnly Property Clay As ColorBrush
            Get
                Return clayBrush
            End Get
        End Property

        Public Shared ReadOnly Property Grey As ColorBrush
            Get
                Return greyBrush
            End Get
        End Property

        Public Shared ReadOnly Property Ivory As ColorBrush
            Get
                Return ivoryBrush
            End Get
        End Property

        Public Shared ReadOnly Property Linen As ColorBrush
            Get
                Return linenBrush
            End Get
        End Property

        Public Shared ReadOnly Property Ramp As ColorBrush()
            Get
                Return rampBrushes
            End Get
        End Property

        ''' <summary>
        ''' Hands out the shared palette's objects; disposing a returned Pen or SolidBrush would
        ''' dispose the instance cached in the shared ColorBrush for every other caller.
        ''' </summary>
        Friend NotInheritable Class PaintTools
            Public Shared ReadOnly Property OverlayColor As Drawing.Color
                Get
                    Return Slate.Color
                End Get
            End Property

            Public Shared ReadOnly Property ShadowPen As Pen
                Get
                    Return Grey.Pen
                End Get
            End Property

            Public Shared ReadOnly Property FillBrush As SolidBrush
                Get
                    Return Sand.Brush
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Disposes the cached pens and brushes of the seven named brushes and the five ramp
        ''' brushes. The shared fields still point at the same ColorBrush objects afterwards, and
        ''' each object's disposedValue flag makes a second DisposeAll do nothing.
        ''' </summary>
        Public Shared Sub DisposeAll()
            Slate.Dispose()
            Mist.Dispose()
            Sand.Dispose()
            Clay.Dispose()
            Grey.Dispose()
            Ivory.Dispose()
            Linen.Dispose()
            For Each rampBrush As ColorBrush In rampBrushes
                rampBrush.Dispose()
            Next
        End Sub

        ''' <summary>
        ''' Wraps one colour together with its OLE and HTML forms, both computed once in the
        ''' constructor, plus a Pen and a SolidBrush made on first request and kept until Dispose.
        ''' </summary>
        Friend Class ColorBrush
            Implements IDisposable

            ''' <summary>
            ''' Set by the first Dispose call, so later calls skip the release.
            ''' </summary>
            Private disposedValue As Boolean
            Private colorValue As Drawing.Color = Drawing.Color.Empty
            Private oleValue As UInteger = 0UI
            Private htmlValue As String = String.Empty
            Private penValue As Pen = Nothing
            Private brushValue As SolidBrush = Nothing

            Public Sub New(ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)
                colorValue = Drawing.Color.FromArgb(255, red, green, blue)
                ' ToOle packs the colour as 0x00BBGGRR; for RGB(51, 51, 51) that is 0x333333, or
                ' 3355443. The value is never negative, so CUInt cannot overflow.
                oleValue = CUInt(ColorTranslator.ToOle(colorValue))
                ' Colours made with FromArgb are not named colours, so ToHtml returns the "#" form
                ' with six hex digits.
                htmlValue = ColorTranslator.ToHtml(colorValue)
            End Sub

            Public Sub New(ByVal grey As Byte)
                colorValue = Drawing.Color.FromArgb(255, grey, grey, grey)
                oleValue = CUInt(ColorTranslator.ToOle(colorValue))
                htmlValue = ColorTranslator.ToHtml(colorValue)
            End Sub

            ''' <summary>
            ''' The alpha byte is kept in Color, but ToOle and ToHtml drop it, so OleColor and
            ''' HtmlColor describe the opaque colour.
            ''' </summary>
            Public Sub New(ByVal alpha As Byte, ByVal red As Byte, ByVal green As Byte, ByVal blue As Byte)
                colorValue = Drawing.Color.FromArgb(alpha, red, green, blue)
                oleValue = CUInt(ColorTranslator.ToOle(colorValue))
                htmlValue = ColorTranslator.ToHtml(colorValue)
            End Sub

            Public ReadOnly Property Color As Drawing.Color
                Get
                    Return colorValue
                End Get
            End Property

            ''' <summary>
            ''' Returns the same colour as Color.
            ''' </summary>
            Public ReadOnly Property TextColor As Drawing.Color
                Get
                    Return colorValue
                End Get
            End Property

            Public ReadOnly Property OleColor As UInteger
                Get
                    Return oleValue
                End Get
            End Property

            Public ReadOnly Property HtmlColor As String
                Get
                    Return htmlValue
                End Get
            End Property

            Public ReadOnly Property Pen As Pen
                Get
                    ' The Pen is created on first access, with the default width of one, and the
                    ' same object is returned on every later call.
                    If penValue Is Nothing Then
                        penValue = New Pen(colorValue)
                    End If
                    Return penValue
                End Get
            End Property

            Public ReadOnly Property Brush As SolidBrush
                Get
                    ' Cached the same way as Pen, so repeated reads share one SolidBrush.
                    If brushValue Is Nothing Then
                        brushValue = New SolidBrush(colorValue)
                    End If
                    Return brushValue
                End Get
            End Property

            ''' <summary>
            ''' Only the disposing path releases the Pen and SolidBrush, through
            ''' AppUtilities.DisposeAndNull; the flag is set either way, so the release runs at most
            ''' once.
            ''' </summary>
            Protected Overridable Sub Dispose(ByVal disposing As Boolean)
                If Not disposedValue Then
                    If disposing Then
                        AppUtilities.DisposeAndNull(penValue)
                        AppUtilities.DisposeAndNull(brushValue)
                    End If
                    disposedValue = True
                End If
            End Sub

            ''' <summary>
            ''' Calls Dispose(True) and tells the garbage collector not to finalize this object.
            ''' </summary>
            Public Sub Dispose() Implements IDisposable.Dispose
                Dispose(True)
                GC.SuppressFinalize(Me)
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Numbers 1 to 41 in sequence plus 256; ValidateHeader accepts exactly this set for ItemClass,
    ''' and FormatClassification names each one.
    ''' </summary>
    Friend Enum Classification
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        Value24 = 24
        Value25 = 25
        Value26 = 26
        Value27 = 27
        Value28 = 28
        Value29 = 29
        Value30 = 30
        Value31 = 31
        Value32 = 32
        Value33 = 33
        Value34 = 34
        Value35 = 35
        Value36 = 36
        Value37 = 37
        Value38 = 38
        Value39 = 39
        Value40 = 40
        Value41 = 41
        Value256 = 256
    End Enum

    ''' <summary>
    ''' ValidateHeader accepts only these two numbers for ScanMode.
    ''' </summary>
    Friend Enum Mode
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' ValidateHeader limits Alignment to these four values.
    ''' </summary>
    Friend Enum Alignment
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum

    ''' <summary>
    ''' On is declared before Off, but the values decide the stored number: 1 is On and 0 is Off,
    ''' the same numbers Switch uses.
    ''' </summary>
    Friend Enum Toggle
        [On] = 1
        Off = 0
    End Enum

    ''' <summary>
    ''' ValidateHeader accepts only 1 and 2 for Polarity.
    ''' </summary>
    Friend Enum LengthUnit
        Forward = 1
        Reverse = 2
        ''' <summary>
        ''' Inches is an alias with the same value as Reverse, 2, so ToString on 2 may return either
        ''' name.
        ''' </summary>
        Inches = Reverse
    End Enum

    ''' <summary>
    ''' ValidateHeader limits Grade to these six values and, when ReferenceNumber is 0, to the first
    ''' two.
    ''' </summary>
    Friend Enum Level
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
    End Enum

    ''' <summary>
    ''' Each of the three numbers has several names, and a field holding 9, 10 or 11 compares equal
    ''' to every alias of that number.
    ''' </summary>
    Friend Enum Stage
        Value9 = 9
        Value10 = 10
        Value11 = 11
        ''' <summary>
        ''' Of these aliases, only the names containing an underscore would be changed by
        ''' StripEnumPrefix.
        ''' </summary>
        Roll = Value9
        Continuous = Value9
        Sheet = Value10
        Cells = Value10
        Custom = Value11
        xx_Form_D_Landscape = Value9
        xx_Form_D = Value10
        cg_Gruppenkarte = Value11
    End Enum

    ''' <summary>
    ''' Page and Width are aliases of aliases: Page equals FitPage, which is 2, and Width equals
    ''' FitWidth, which is 3.
    ''' </summary>
    Friend Enum FitMode
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        FitLabel = Value1
        FitPage = Value2
        FitWidth = Value3
        Page = FitPage
        Width = FitWidth
    End Enum

    ''' <summary>
    ''' Band values 0 to 8 have no pooled texts; FormatBand shows their names.
    ''' </summary>
    Friend Enum Band
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
    End Enum

    ''' <summary>
    ''' FormatSource shows these names through StringCodec.Format.
    ''' </summary>
    Friend Enum Source
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' FormatStatus replaces only Value2 to Value4 with pooled text.
    ''' </summary>
    Friend Enum Status
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
    End Enum

    ''' <summary>
    ''' Bracketed because Variant is a reserved word in Visual Basic; FormatVariant splits 1 to 4
    ''' and 5 to 44 between two prefixes.
    ''' </summary>
    Friend Enum [Variant]
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        Value24 = 24
        Value25 = 25
        Value26 = 26
        Value27 = 27
        Value28 = 28
        Value29 = 29
        Value30 = 30
        Value31 = 31
        Value32 = 32
        Value33 = 33
        Value34 = 34
        Value35 = 35
        Value36 = 36
        Value37 = 37
        Value38 = 38
        Value39 = 39
        Value40 = 40
        Value41 = 41
        Value42 = 42
        Value43 = 43
        Value44 = 44
    End Enum

    ''' <summary>
    ''' FormatZone replaces all four names with pooled text.
    ''' </summary>
    Friend Enum Zone
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum

    ''' <summary>
    ''' Same numbers as Toggle, declared in the opposite order.
    ''' </summary>
    Friend Enum Switch
        Off = 0
        [On] = 1
    End Enum

    ''' <summary>
    ''' FormatChannel leaves Value0 as its name.
    ''' </summary>
    Friend Enum Channel
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
    End Enum

    ''' <summary>
    ''' Numbers 0 to 30; FormatIndex rewrites only names that contain one x, and none of these do.
    ''' </summary>
    Friend Enum Index
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        Value24 = 24
        Value25 = 25
        Value26 = 26
        Value27 = 27
        Value28 = 28
        Value29 = 29
        Value30 = 30
    End Enum

    ''' <summary>
    ''' FormatRank leaves Value0 as its name.
    ''' </summary>
    Friend Enum Rank
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
    End Enum

    ''' <summary>
    ''' Numbers 0 to 36; FormatRegion replaces every name except Value0.
    ''' </summary>
    Friend Enum Region2
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        Value24 = 24
        Value25 = 25
        Value26 = 26
        Value27 = 27
        Value28 = 28
        Value29 = 29
        Value30 = 30
        Value31 = 31
        Value32 = 32
        Value33 = 33
        Value34 = 34
        Value35 = 35
        Value36 = 36
    End Enum

    ''' <summary>
    ''' Numbers 0 to 23, each with a Value name and a descriptive alias; FormatCode switches on the
    ''' number, so either name selects the same text.
    ''' </summary>
    Friend Enum Code
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Value6 = 6
        Value7 = 7
        Value8 = 8
        Value9 = 9
        Value10 = 10
        Value11 = 11
        Value12 = 12
        Value13 = 13
        Value14 = 14
        Value15 = 15
        Value16 = 16
        Value17 = 17
        Value18 = 18
        Value19 = 19
        Value20 = 20
        Value21 = 21
        Value22 = 22
        Value23 = 23
        ''' <summary>
        ''' A new number needs both a Value name and a Case in FormatCode; otherwise its stripped
        ''' name is shown, and with aliases that may be either name.
        ''' </summary>
        none = Value0
        rectangle = Value1
        line = Value2
        plotter_frames_digit = Value19
        plotter_frames_letter = Value3
        rotationAreaCode = Value4
        rotationTime = Value5
        datamatrix_Columns = Value16
        qr_Pattern = Value18
        text_Formats_DigitZero = Value6
        text_Formats_TimeString = Value7
        text_Card_locate = Value14
        text_Card_number = Value15
        text_Cards_nr_anz = Value8
        text_accept_date = Value13
        label_cross_NotLabeled = Value9
        label_cross_Labeled = Value12
        text_password_pattern_lower_unicode = Value17
        text_labelcount = Value10
        text_UniqueLabelCount = Value21
        text_objectID = Value11
        text_term = Value20
        data_workplacing = Value22
        text_UniqueLabel = Value23
    End Enum

    ''' <summary>
    ''' FormatSign shows these names unchanged.
    ''' </summary>
    Friend Enum Sign
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' FormatOrientation reads these numbers together with a Code value.
    ''' </summary>
    Friend Enum Orientation
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' FormatSetting leaves Value0 as its name.
    ''' </summary>
    Friend Enum Setting
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
    End Enum

    ''' <summary>
    ''' FormatMark shows these names unchanged.
    ''' </summary>
    Friend Enum Mark
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' Bracketed because Option is a Visual Basic keyword.
    ''' </summary>
    Friend Enum [Option]
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' FormatChoice leaves Value0 as its name.
    ''' </summary>
    Friend Enum Choice
        Value0 = 0
        Value1 = 1
        Value2 = 2
    End Enum

    ''' <summary>
    ''' Custom is 0 although it is declared last; Single and Double are bracketed because they are
    ''' type keywords.
    ''' </summary>
    Friend Enum Layout
        [Single] = 1
        [Double] = 2
        Custom = 0
    End Enum

    ''' <summary>
    ''' Each Value number has one file-type alias; nothing in this module reads these values.
    ''' </summary>
    Friend Enum ImageFileFormat
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
        Bmp = Value1
        Jpeg = Value2
        Gif = Value3
        Tiff = Value4
        Png = Value5
    End Enum

End Module
