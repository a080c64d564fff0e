Imports System.Data.Odbc

Module LocalizationStore

#Region "Members"

    ''' <summary>
    ''' Cache of every LanguageId keyed by its GetName string; built on first read of Languages and
    ''' reset to Nothing if building it fails.
    ''' </summary>
    Private _languages As SortedDictionary(Of String, LanguageInfo)
    ''' <summary>
    ''' Only changed through the IsLoaded property; no code in this module sets it, so callers keep
    ''' it in step with LoadDataSet.
    ''' </summary>
    Private _isLoaded As Boolean
    ''' <summary>
    ''' Starts as None, so GetText uses the None fallback name as its column until a language is
    ''' set.
    ''' </summary>
    Private _currentLanguage As LanguageId = LanguageId.None
    ''' <summary>
    ''' Holds the table read by LoadDataSet; FindText, GetText and GetColumnNames read Tables(0)
    ''' from it, and a missing table surfaces as an exception that each of them catches.
    ''' </summary>
    Private _dataSet As DataSet = Nothing
    ''' <summary>
    ''' Source texts already sent to the database in this process, shared by FindText and GetText so
    ''' a text logged by either is not logged again; it is never cleared.
    ''' </summary>
    Private ReadOnly _loggedTexts As New List(Of String)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns Nothing instead of a partial dictionary when building fails, and the next read tries
    ''' again because the field is reset.
    ''' </summary>
    Public ReadOnly Property Languages As SortedDictionary(Of String, LanguageInfo)
        Get
            Try
                ' Build the list of languages once
                If _languages Is Nothing Then
                    ' The loop runs over the integer range, so the enum aliases (JAJP and the
                    ' others) add no extra entries: 27 entries, None through Language26.
                    _languages = New SortedDictionary(Of String, LanguageInfo)
                    ' None is included, so its key is GetName's fallback resource string.
                    For language As LanguageId = LanguageId.None To LanguageId.Language26
                        Dim languageKey As String = GetName(language)
                        ' Two languages whose GetName strings were equal would make Add throw,
                        ' which the Catch turns into a Nothing result; for values that carry an
                        ' alias, Enum.ToString may return either name, so IdText is not a reliable
                        ' identifier.
                        _languages.Add(languageKey, New LanguageInfo With {.IdText = language.ToString(), .Key = languageKey, .Id = language})
                    Next
                End If

            Catch ex As Exception
                ' The message resource is the same one GetDisplayName returns for Language07.
                AppUtilities.LogException(ex, My.Resources.String70, "")
                ' Remove the values
                _languages = Nothing
                Return Nothing
            End Try

            Return _languages
        End Get
    End Property

    Public ReadOnly Property IsRightToLeft As Boolean
        Get
            ' Determines if the current language is written from right to left
            Dim language As LanguageId = _currentLanguage
            ' Only Language23 and Language24 count as right-to-left; GetText uses this together
            ' with the OS version to skip translation.
            Return (language = LanguageId.Language23 OrElse language = LanguageId.Language24)
        End Get
    End Property

    ''' <summary>
    ''' The setter accepts only English through Language26, relying on those values being contiguous
    ''' (1 to 26); for example, assigning CType(27, LanguageId) or None stores None.
    ''' </summary>
    Public Property CurrentLanguage As LanguageId
        Get
            Return _currentLanguage
        End Get
        Set(value As LanguageId)
            Dim language As LanguageId = value
            ' Ensure the language is valid
            If language >= LanguageId.English AndAlso language <= LanguageId.Language26 Then
                ' Stores value, which equals language here; the local copy only feeds the range
                ' check.
                _currentLanguage = value
            Else
                ' Out-of-range input is not rejected with an error; it silently becomes None.
                _currentLanguage = LanguageId.None
            End If
        End Set
    End Property

    ''' <summary>
    ''' Inverse of GetName: each case uses the same resource string GetName returns for that
    ''' language, so a name produced by GetName parses back to its id; the comparison follows the
    ''' project's Option Compare setting.
    ''' </summary>
    Public Function ParseName(text As String) As LanguageId
        ' A case whose resource string equals an earlier one would never be reached, because
        ' Select Case takes the first match.
        Select Case text
            Case My.Resources.String60512
                Return LanguageId.English
            Case My.Resources.String57804
                Return LanguageId.Language02
            Case My.Resources.String58632
                Return LanguageId.Language03
            Case My.Resources.String57919
                Return LanguageId.Language15
            Case My.Resources.String58992
                Return LanguageId.Language04
            Case My.Resources.String63457
                Return LanguageId.Language05
            Case My.Resources.String62706
                Return LanguageId.Language06
            Case My.Resources.String60093
                Return LanguageId.Language07
            Case My.Resources.String63734
                Return LanguageId.Language08
            Case My.Resources.String60202
                Return LanguageId.Language09
            Case My.Resources.String57900
                Return LanguageId.Language10
            Case My.Resources.String58204
                Return LanguageId.Language11
            Case My.Resources.String62924
                Return LanguageId.Language12
            Case My.Resources.String61583
                Return LanguageId.Language13
            Case My.Resources.String57902
                Return LanguageId.Language14
            Case My.Resources.String61140
                Return LanguageId.Language16
            Case My.Resources.String57926
                Return LanguageId.Language17
            Case My.Resources.String57439
                Return LanguageId.Language18
            Case My.Resources.String62558
                Return LanguageId.Language19
            Case My.Resources.String59918
                Return LanguageId.Language20
            Case My.Resources.String63655
                Return LanguageId.Language21
            Case My.Resources.String63212
                Return LanguageId.Language23
            Case My.Resources.String59018
                Return LanguageId.Language24
            Case My.Resources.String62385
                Return LanguageId.Language22
            Case My.Resources.String62339
                Return LanguageId.Language25
            Case My.Resources.String61567
                Return LanguageId.Language26
        End Select

        ' Any unmatched text, including GetName's fallback for None, yields None.
        Return LanguageId.None
    End Function

    ''' <summary>
    ''' Inverse of GetCode, case for case with the same resource strings, so a code produced by
    ''' GetCode for any of the 26 languages parses back to that language.
    ''' </summary>
    Public Function ParseCode(text As String) As LanguageId
        Select Case text
            Case My.Resources.String61443
                Return LanguageId.English
            Case My.Resources.String60244
                Return LanguageId.Language02
            Case My.Resources.String60655
                Return LanguageId.Language03
            Case My.Resources.String57673
                Return LanguageId.Language15
            Case My.Resources.String60467
                Return LanguageId.Language04
            Case My.Resources.String57391
                Return LanguageId.Language05
            Case My.Resources.String60564
                Return LanguageId.Language06
            Case My.Resources.String62287
                Return LanguageId.Language07
            Case My.Resources.String57674
                Return LanguageId.Language08
            Case My.Resources.String60306
                Return LanguageId.Language09
            Case My.Resources.String58381
                Return LanguageId.Language10
            Case My.Resources.String62077
                Return LanguageId.Language11
            Case My.Resources.String62793
                Return LanguageId.Language12
            Case My.Resources.String58516
                Return LanguageId.Language13
            Case My.Resources.String60342
                Return LanguageId.Language14
            Case My.Resources.String57619
                Return LanguageId.Language16
            Case My.Resources.String58268
                Return LanguageId.Language17
            Case My.Resources.String57979
                Return LanguageId.Language18
            Case My.Resources.String57587
                Return LanguageId.Language19
            Case My.Resources.String59602
                Return LanguageId.Language20
            Case My.Resources.String62771
                Return LanguageId.Language21
            Case My.Resources.String58597
                Return LanguageId.Language23
            Case My.Resources.String63248
                Return LanguageId.Language24
            Case My.Resources.String61010
                Return LanguageId.Language22
            Case My.Resources.String61486
                Return LanguageId.Language25
            Case My.Resources.String40
                Return LanguageId.Language26
        End Select

        ' GetCode's Case Else resource has no case here, so the fallback code from GetCode(None)
        ' does not come back as a language through this table.
        Return LanguageId.None
    End Function

    ''' <summary>
    ''' Each language returns the resource that ParseCode matches for it, keeping the two tables
    ''' paired; change both together.
    ''' </summary>
    Public Function GetCode(language As LanguageId) As String
        Select Case language
            Case LanguageId.English
                Return My.Resources.String61443
            Case LanguageId.Language02
                Return My.Resources.String60244
            Case LanguageId.Language03
                Return My.Resources.String60655
            Case LanguageId.Language15
                Return My.Resources.String57673
            Case LanguageId.Language04
                Return My.Resources.String60467
            Case LanguageId.Language05
                Return My.Resources.String57391
            Case LanguageId.Language06
                Return My.Resources.String60564
            Case LanguageId.Language07
                Return My.Resources.String62287
            Case LanguageId.Language08
                Return My.Resources.String57674
            Case LanguageId.Language09
                Return My.Resources.String60306
            Case LanguageId.Language10
                Return My.Resources.String58381
            Case LanguageId.Language11
                Return My.Resources.String62077
            Case LanguageId.Language12
                Return My.Resources.String62793
            Case LanguageId.Language13
                Return My.Resources.String58516
            Case LanguageId.Language14
                Return My.Resources.String60342
            Case LanguageId.Language16
                Return My.Resources.String57619
            Case LanguageId.Language17
                Return My.Resources.String58268
            Case LanguageId.Language18
                Return My.Resources.String57979
            Case LanguageId.Language19
                Return My.Resources.String57587
            Case LanguageId.Language20
                Return My.Resources.String59602
            Case LanguageId.Language21
                Return My.Resources.String62771
            Case LanguageId.Language23
                Return My.Resources.String58597
            Case LanguageId.Language24
                Return My.Resources.String63248
            Case LanguageId.Language22
                Return My.Resources.String61010
            Case LanguageId.Language25
                Return My.Resources.String61486
            Case LanguageId.Language26
                Return My.Resources.String40
            Case Else
                ' None and any value outside 1 to 26 fall here and get a single fallback code
                ' rather than an empty string.
                Return My.Resources.String60485
        End Select
    End Function

    ''' <summary>
    ''' Unlike GetName and GetCode, the fallback for None or an unknown value is an empty string, so
    ''' callers can test for it directly.
    ''' </summary>
    Public Function GetDisplayName(language As LanguageId) As String
        Select Case language
            Case LanguageId.English
                Return My.Resources.String61808
            Case LanguageId.Language02
                Return My.Resources.String62492
            Case LanguageId.Language03
                Return My.Resources.String61255
            Case LanguageId.Language15
                Return My.Resources.String61042
            Case LanguageId.Language04
                Return My.Resources.String62529
            Case LanguageId.Language05
                Return My.Resources.String59989
            Case LanguageId.Language06
                Return My.Resources.String59323
            Case LanguageId.Language07
                Return My.Resources.String70
            Case LanguageId.Language08
                Return My.Resources.String59357
            Case LanguageId.Language09
                Return My.Resources.String59806
            Case LanguageId.Language10
                Return My.Resources.String63180
            Case LanguageId.Language11
                Return My.Resources.String63405
            Case LanguageId.Language12
                Return My.Resources.String63477
            Case LanguageId.Language13
                Return My.Resources.String57852
            Case LanguageId.Language14
                Return My.Resources.String61383
            Case LanguageId.Language16
                Return My.Resources.String57981
            Case LanguageId.Language17
                Return My.Resources.String61252
            Case LanguageId.Language18
                Return My.Resources.String61338
            Case LanguageId.Language19
                Return My.Resources.String60103
            Case LanguageId.Language20
                Return My.Resources.String59591
            Case LanguageId.Language21
                Return My.Resources.String58388
            Case LanguageId.Language23
                Return My.Resources.String61386
            Case LanguageId.Language24
                Return My.Resources.String63319
            Case LanguageId.Language22
                Return My.Resources.String63379
            Case LanguageId.Language25
                Return My.Resources.String62287
            Case LanguageId.Language26
                Return My.Resources.String58382
            Case Else
                ' No resource lookup for unknown values, so this result never depends on the
                ' resource file.
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Uses the property, so a language that the setter reset to None yields GetName's fallback
    ''' string.
    ''' </summary>
    Public Function GetCurrentName() As String
        Return GetName(CurrentLanguage)
    End Function

    ''' <summary>
    ''' The returned string serves two roles: it is the dictionary key in Languages and the column
    ''' name GetText reads, so it must match a column in the XML table for translation to work.
    ''' </summary>
    Public Function GetName(language As LanguageId) As String
        Select Case language
            Case LanguageId.English
                Return My.Resources.String60512
            Case LanguageId.Language02
                Return My.Resources.String57804
            Case LanguageId.Language03
                Return My.Resources.String58632
            Case LanguageId.Language15
                Return My.Resources.String57919
            Case LanguageId.Language04
                Return My.Resources.String58992
            Case LanguageId.Language05
                Return My.Resources.String63457
            Case LanguageId.Language06
                Return My.Resources.String62706
            Case LanguageId.Language07
                Return My.Resources.String60093
            Case LanguageId.Language08
                Return My.Resources.String63734
            Case LanguageId.Language09
                Return My.Resources.String60202
            Case LanguageId.Language10
                Return My.Resources.String57900
            Case LanguageId.Language11
                Return My.Resources.String58204
            Case LanguageId.Language12
                Return My.Resources.String62924
            Case LanguageId.Language13
                Return My.Resources.String61583
            Case LanguageId.Language14
                Return My.Resources.String57902
            Case LanguageId.Language16
                Return My.Resources.String61140
            Case LanguageId.Language17
                Return My.Resources.String57926
            Case LanguageId.Language18
                Return My.Resources.String57439
            Case LanguageId.Language19
                Return My.Resources.String62558
            Case LanguageId.Language20
                Return My.Resources.String59918
            Case LanguageId.Language21
                Return My.Resources.String63655
            Case LanguageId.Language23
                Return My.Resources.String63212
            Case LanguageId.Language24
                Return My.Resources.String59018
            Case LanguageId.Language22
                Return My.Resources.String62385
            Case LanguageId.Language25
                Return My.Resources.String62339
            Case LanguageId.Language26
                Return My.Resources.String61567
            Case Else
                ' Returned for None; Languages also uses it as the key of the None entry.
                Return My.Resources.String62141
        End Select
    End Function

    ''' <summary>
    ''' Same structure as GetName and GetCode, one resource per language and a fallback resource for
    ''' everything else.
    ''' </summary>
    Public Function GetAbbreviation(language As LanguageId) As String
        Select Case language
            Case LanguageId.English
                Return My.Resources.String60081
            Case LanguageId.Language02
                Return My.Resources.String62539
            Case LanguageId.Language03
                Return My.Resources.String60190
            Case LanguageId.Language15
                Return My.Resources.String60739
            Case LanguageId.Language04
                Return My.Resources.String63387
            Case LanguageId.Language05
                Return My.Resources.String59929
            Case LanguageId.Language06
                Return My.Resources.String58381
            Case LanguageId.Language07
                Return My.Resources.String59325
            Case LanguageId.Language08
                Return My.Resources.String61815
            Case LanguageId.Language09
                Return My.Resources.String58375
            Case LanguageId.Language10
                Return My.Resources.String60375
            Case LanguageId.Language11
                Return My.Resources.String61519
            Case LanguageId.Language12
                Return My.Resources.String62134
            Case LanguageId.Language13
                Return My.Resources.String60098
            Case LanguageId.Language14
                Return My.Resources.String58969
            Case LanguageId.Language16
                Return My.Resources.String62902
            Case LanguageId.Language17
                Return My.Resources.String57880
            Case LanguageId.Language18
                Return My.Resources.String58182
            Case LanguageId.Language19
                Return My.Resources.String58606
            Case LanguageId.Language20
                Return My.Resources.String58244
            Case LanguageId.Language21
                Return My.Resources.String63478
            Case LanguageId.Language23
                Return My.Resources.String61962
            Case LanguageId.Language24
                Return My.Resources.String62133
            Case LanguageId.Language22
                Return My.Resources.String61087
            Case LanguageId.Language25
                Return My.Resources.String59253
            Case LanguageId.Language26
                Return My.Resources.String58250
            Case Else
                ' None and out-of-range values share this abbreviation.
                Return My.Resources.String59238
        End Select
    End Function

    ''' <summary>
    ''' Returns False on any failure without logging it, so the caller must check the result;
    ''' IsLoaded is not updated here.
    ''' </summary>
    Public Function LoadDataSet() As Boolean
        Try
            ' Loads the translations from the data file
            Dim dataSourcePath As String = My.Computer.FileSystem.CombinePath(Application.StartupPath, "Bookshelf_resources.xml")

            ' Release the previous data
            AppUtilities.ClearDataSet(_dataSet)
            ' The previous data set is cleared before the new one exists, so if ReadXml fails the
            ' field is left holding a fresh data set with no tables, and lookups then fail inside
            ' their own Try blocks.
            _dataSet = New DataSet("bookshelf_resources")
            ' ReadXml infers the table and its columns from the file; the first table it creates
            ' is the one every lookup reads.
            _dataSet.ReadXml(dataSourcePath)
            dataSourcePath = String.Empty
            dataSourcePath = Nothing
        Catch ex As Exception
            ' A missing or unreadable file ends up here as well.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Plain flag storage with no check against _dataSet.
    ''' </summary>
    Public Property IsLoaded As Boolean
        Get
            Return _isLoaded
        End Get
        Set(value As Boolean)
            _isLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' The field keeps its reference after clearing, so later lookups run against whatever
    ''' ClearDataSet leaves behind.
    ''' </summary>
    Public Sub ReleaseDataSet()
        ' Free the translations
        AppUtilities.ClearDataSet(_dataSet)
    End Sub
#End Region



#Region "Methods"
    ''' <summary>
    ''' Returns the translation from the column at position languageIndex + 1 of the first table,
    ''' with {placeholder}N markers filled from items, falling back to the source text with the same
    ''' substitution when no usable translation exists.
    ''' </summary>
    Friend Function FindText(value As String, languageIndex As Integer, ByVal ParamArray items() As String) As String
        ' Looks up the text in the given column of the translations
        Dim result As String = value

        ' Inject items into the string
        For index As Integer = 0 To items.Length - 1
            ' Items are substituted into the source first, so the fallback result is ready before
            ' the lookup; the lookup itself still uses the unsubstituted value.
            Dim currentItem As String = items(index)
            ' Placeholders are numbered from 1: items(0) replaces the marker ending in 1, items(1)
            ' the one ending in 2, and so on.
            Dim currentPlaceHolder As String = My.Resources.String38 & CStr(index + 1)
            result = result.Replace(currentPlaceHolder, currentItem)
        Next

        ' Attempt a translation provided the data set is loaded
        Try

            ' The filter expression wraps the unescaped source text between two resource strings;
            ' only the first matching row is used.
            Dim selection As DataRow() = _dataSet.Tables(0).Select(My.Resources.String39 & StringCodec.UnescapeNewlines(value) & My.Resources.String33)

            ' Column 0 is skipped, so a caller's index 0 reads column 1; for example,
            ' languageIndex 2 reads column 3, and an index past the last column throws and is
            ' logged below.
            languageIndex += 1

            ' A row whose cell is DBNull or an empty string counts as untranslated and keeps the
            ' fallback, but it is not logged, because the logging branch needs selection.Length =
            ' 0.
            If selection.Length > 0 AndAlso Not selection(0).IsNull(languageIndex) AndAlso selection(0).Item(languageIndex) <> "" Then
                ' The translated text carries its own markers, so items are substituted again into
                ' it, which lets translations reorder the placeholders.
                result = CStr(selection(0).Item(languageIndex))
                For index As Integer = 0 To items.Length - 1
                    Dim currentItem As String = items(index)
                    Dim currentPlaceHolder As String = My.Resources.String38 & CStr(index + 1)
                    ' Insert the item
                    result = result.Replace(currentPlaceHolder, currentItem)
                Next
            ElseIf AppUtilities.LogUntranslatedTexts AndAlso selection.Length = 0 AndAlso value.Length > 0 AndAlso Not _loggedTexts.Contains(value) Then
                ' Logging happens only when the flag is on, no row exists, the text is non-empty
                ' and it has not been logged before in this process.
                Dim logCmd As String = My.Resources.String148 & StringCodec.UnescapeNewlines(value) & My.Resources.String79
                Dim errorText As String = ""
                ' Failures come back in errorText and as a -1 return, not as exceptions, and both
                ' are ignored here, so the text is marked as logged even if writing it failed.
                ExecuteCommand(logCmd, errorText)
                ' Reload the translations
                LoadDataSet()
                ' Recorded after the reload, so a failing LoadDataSet, which only returns False,
                ' still lets the text be remembered.
                _loggedTexts.Add(value)
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, My.Resources.String180, "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Writes every text with the same command shape FindText and GetText use for one untranslated
    ''' text, reusing one connection and one command for the whole list.
    ''' </summary>
    Public Sub ExecuteBatch(texts As List(Of String))
        ' Execute the command for each text
        Dim commandPrefix As String = My.Resources.String148

        ' There is no Catch: a failure on any item stops the batch and propagates to the caller,
        ' while Using still disposes the command and the connection; an empty list opens the
        ' connection and runs nothing.
        Using conn As OdbcConnection = OpenConnection()
            ' CommandText starts empty and is replaced before each execution.
            Using cmd As New OdbcCommand(String.Empty, conn)
                ' Run the query
                For index As Integer = 0 To texts.Count - 1
                    ' Report the progress
                    Dim progressText As String = CStr(index) & My.Resources.String84 & texts.Count

                    ' The counter is zero-based, so for five texts the first message starts with 0
                    ' and the last with 4, each followed by the resource separator and 5.
                    AppUtilities.Echo(progressText)
                    ' Texts are unescaped the same way as in the lookups, so stored and looked-up
                    ' forms match.
                    cmd.CommandText = commandPrefix & StringCodec.UnescapeNewlines(texts.Item(index)) & My.Resources.String79
                    ' The affected-row count is not checked.
                    cmd.ExecuteNonQuery()
                Next
            End Using
        End Using
    End Sub

    ' Textual segments
    Friend Function GetText(value As String, ByVal ParamArray items() As String) As String
        ' Same flow as FindText, except the translation column is chosen by the current language's
        ' name instead of by index.
        Dim result As String = value

        ' Replace each place holder
        For index As Integer = 0 To items.Length - 1
            Dim currentItem As String = items(index)
            Dim currentPlaceHolder As String = My.Resources.String38 & CStr(index + 1)
            result = result.Replace(currentPlaceHolder, currentItem)
        Next

        ' On OS major versions below 9 with a right-to-left current language, the lookup is
        ' skipped and the source text, with items already substituted, is returned.
        If OperatingSystemInfo.MajorVersion < 9 AndAlso IsRightToLeft Then
            Return result
        End If

        Try
            ' Use the column of the current language
            Dim languageName As String = GetCurrentName()
            ' Same filter as FindText; the column is addressed by name, so a current language with
            ' no matching column makes IsNull throw and the source text is returned after logging.
            Dim selections As DataRow() = _dataSet.Tables(0).Select(My.Resources.String39 & StringCodec.UnescapeNewlines(value) & My.Resources.String33)
            ' Replace the found value for the current language with the place holders
            If selections.Length > 0 AndAlso Not selections(0).IsNull(languageName) AndAlso selections(0).Item(languageName) <> "" Then
                ' Items are substituted again into the translation, as in FindText.
                result = CStr(selections(0).Item(languageName))
                For index As Integer = 0 To items.Length - 1
                    Dim currentItem As String = items(index)
                    Dim currentPlaceHolder As String = My.Resources.String38 & CStr(index + 1)
                    result = result.Replace(currentPlaceHolder, currentItem)
                Next
            ElseIf AppUtilities.LogUntranslatedTexts AndAlso selections.Length = 0 AndAlso value.Length > 0 AndAlso Not _loggedTexts.Contains(value) Then
                ' Log the text unless it has already been logged
                Dim logCmd As String = My.Resources.String148 & StringCodec.UnescapeNewlines(value) & My.Resources.String79
                Dim errorText As String = ""
                ' The error text and the return value are ignored, as in FindText.
                ExecuteCommand(logCmd, errorText)
                ' Reloads from the XML file, which is separate from the ODBC database just written
                ' to.
                LoadDataSet()
                ' The shared list stops FindText from logging this text again too.
                _loggedTexts.Add(value)
            End If
        Catch ex As Exception
            ' Every failure in the lookup or logging path lands here and the caller still receives
            ' the substituted source text.
            AppUtilities.LogException(ex, My.Resources.String77, "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Runs a query on a fresh connection and returns its rows; outException is written only on
    ''' failure, so callers must start it empty to tell success from failure.
    ''' </summary>
    Private Function FillDataSet(query As String, ByRef outException As String) As DataSet
        ' Opens a connection and fills a data set with the result of the query
        Dim result As DataSet = Nothing
        Dim adapter As OdbcDataAdapter = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim conn As OdbcConnection = Nothing

        Try

            ' Create a connection to the database
            conn = OpenConnection()

            ' Collect the data
            cmd = New OdbcCommand(query, conn)
            adapter = New OdbcDataAdapter(cmd)
            ' result is created before Fill, so if Fill throws the caller gets this data set,
            ' possibly empty or partial, not Nothing; only a failure in OpenConnection or in
            ' building the command leaves it Nothing.
            result = New DataSet()
            ' Fill opens and closes the connection itself only when it is closed; here it is
            ' already open from OpenConnection.
            adapter.Fill(result)
        Catch ex As Exception
            ' Only the message is kept; the exception type and stack trace are not.
            outException = ex.Message
        Finally
            ' Release command
            AppUtilities.DisposeAndNull(cmd)
            ' Release adapter
            AppUtilities.DisposeAndNull(adapter)
            ' Release connection
            If conn IsNot Nothing Then
                conn.Close()
                AppUtilities.DisposeAndNull(conn)
            End If
        End Try
        ' Command, adapter and connection are all released in Finally before the data set is
        ' returned, so the data set holds no connection.
        Return result
    End Function

    ''' <summary>
    ''' Returns the affected-row count from ExecuteNonQuery, or -1 with the message in outException
    ''' when anything fails, including opening the connection.
    ''' </summary>
    Private Function ExecuteCommand(query As String, Optional ByRef outException As String = "") As Integer
        ' Opens a connection and executes the query
        Dim result As Integer
        Dim cmd As OdbcCommand = Nothing

        Dim isOpen = False
        Dim conn As OdbcConnection = Nothing
        Try

            ' Create a connection to the database
            conn = OpenConnection()
            ' Set only after OpenConnection returns, so Finally closes a connection only when one
            ' was actually opened.
            isOpen = True

            ' Run the query
            cmd = New OdbcCommand(query, conn)
            ' ExecuteNonQuery itself returns -1 for statements that report no row count, so
            ' outException is the surer failure signal.
            result = cmd.ExecuteNonQuery()
        Catch ex As Exception
            outException = ex.Message
            ' Callers cannot tell this -1 from the row-count -1 without looking at outException.
            result = -1
        Finally
            ' Release command
            AppUtilities.DisposeAndNull(cmd)
            ' Release connection
            If isOpen AndAlso conn IsNot Nothing Then
                ' The connection is closed and disposed on both the success and the failure paths.
                conn.Close()
                AppUtilities.DisposeAndNull(conn)
            End If
        End Try
        ' Result
        Return result
    End Function

    ''' <summary>
    ''' Returns an open connection that the caller owns and must close or dispose; each call opens a
    ''' new one.
    ''' </summary>
    Private Function OpenConnection() As OdbcConnection
        ' Creates and opens a connection

        Dim databasePath As String = String.Empty

        ' Both path parts come from resources, so the database location is not under caller
        ' control.
        databasePath = My.Resources.String93
        ' SetAttributes throws if the file does not exist, so a missing database surfaces as an
        ' exception before the driver is involved.
        databasePath = My.Computer.FileSystem.CombinePath(databasePath, My.Resources.String125)
        ' Clear the file's attributes
        IO.File.SetAttributes(databasePath, System.IO.FileAttributes.Normal)

        ' Set the connection's value
        Dim connString As String = My.Resources.String145 & databasePath & My.Resources.String46
        ' The connection string is the path between two resource fragments; nothing in it is
        ' escaped.
        Dim conn As New OdbcConnection(connString)
        ' Open the connection
        conn.Open()

        ' Open has already succeeded here; if Open throws, the connection object is never
        ' returned.
        Return conn
    End Function

    ''' <summary>
    ''' Lists the first table's column names sorted, leaving out two columns named by resources;
    ''' returns Nothing, not an empty list, when the data set has no table.
    ''' </summary>
    Public Function GetColumnNames() As List(Of String)
        Dim result As List(Of String) = Nothing

        Try
            result = New List(Of String)

            ' Reads the same table FindText and GetText query, so the names reflect the last
            ' successful LoadDataSet.
            For Each dataColumn As DataColumn In _dataSet.Tables(0).Columns
                ' Only the comparison uses the lowercased name; the resource strings must already
                ' be in that lowercase form for the skip to match.
                Dim text As String = StringCodec.ToLowerCulture(dataColumn.ColumnName)
                ' A column matching either resource is left out.
                If text = My.Resources.String40 OrElse text = My.Resources.String151 Then Continue For
                ' The original-case name is kept, so the names can be used as column names exactly
                ' as ReadXml created them.
                result.Add(dataColumn.ColumnName)
            Next
            ' Sort the names
            result.Sort()
        Catch ex As Exception
            AppUtilities.LogException(ex, My.Resources.String227, "")
            ' The partly built list is discarded so callers see a single failure value.
            result = Nothing
        End Try

        Return result

    End Function
#End Region

#Region "Types"
    ''' <summary>
    ''' Values 1 to 26 must stay contiguous: the Languages loop and the CurrentLanguage range check
    ''' both iterate or compare by integer range.
    ''' </summary>
    Public Enum LanguageId As Integer
        None = 0
        English = 1
        Language02 = 2
        Language03 = 3
        Language04 = 4
        Language05 = 5
        Language06 = 6
        Language07 = 7
        Language08 = 8
        Language09 = 9
        Language10 = 10
        Language11 = 11
        Language12 = 12
        Language13 = 13
        Language14 = 14
        Language15 = 15
        Language16 = 16
        Language17 = 17
        Language18 = 18
        Language19 = 19
        Language20 = 20
        Language21 = 21
        Language22 = 22
        Language23 = 23
        Language24 = 24
        Language25 = 25
        Language26 = 26
        ''' <summary>
        ''' These aliases share the numeric value of the language they name, so they are the same
        ''' LanguageId to every Select Case and comparison in this module.
        ''' </summary>
        JAJP = Language02
        ZHCN = Language03
        ZHHK = Language15
        ZHTW = Language04
        KOKR = Language05
    End Enum

    ''' <summary>
    ''' One entry of the Languages dictionary: Key repeats the dictionary key (GetName), IdText is
    ''' the enum name from ToString and Id is the value itself.
    ''' </summary>
    Public Structure LanguageInfo
        Public Key As String
        Public IdText As String
        Public Id As LanguageId
    End Structure
#End Region
End Module
