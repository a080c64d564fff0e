' Launches an external program for the active document, sets the interface language and keeps
' ribbon commands in step with the open documents. When the active document has extra data, that
' data is written to a uniquely named file in a hidden folder and the file's path is passed to the
' program. The method then polls for a reply file named after that data file and reads a 32-bit
' window handle from it into the document. A later call uses that handle to bring the existing
' window forward instead of launching again. The language methods store the chosen language and
' save its code to the registry, and the command methods enable controls from the document count
' and the current page.
Imports System.IO
Imports XtremeCommandBars

Partial Friend Class MainForm

    Inherits System.Windows.Forms.Form


    Private Sub OpenInCompanionProgram()
        Try
            Dim companionPath As String = AppUtilities.InstalledExecutablePath

            ' An empty install path means there is nothing to launch, so the website text is
            ' opened with the shell and the method returns.
            If companionPath = String.Empty Then
                Process.Start(AppUtilities.WebsiteText)
                Exit Sub
            End If

            ' Both polling loops compare against this deadline, so the loading overlay appears
            ' only when the wait runs past 5000 ms, and overlayShown keeps it from being shown
            ' twice.
            Dim overlayTime As UInt64 = AppUtilities.GetUptimeMilliseconds() + 5000
            Dim overlayShown As Boolean = False
            Dim filepath As String = String.Empty
            Dim handleFile As String = String.Empty
            Dim document As PrintLayout = ActiveDocument

            ' If any of these four checks fails, filepath stays empty, the program is started with
            ' no argument, and the method returns straight after the launch.
            If document IsNot Nothing AndAlso document.Info.SVGDataLoaded AndAlso document._extraData IsNot Nothing AndAlso document._extraData.Length > 0 Then
                ' A stored handle that no longer refers to a live window fails IsWindow, so a
                ' fresh data file is written rather than focusing a stale window.
                If CInt(document.CompanionWindowHandle) <> 0 AndAlso IsWindow(CInt(document.CompanionWindowHandle)) Then
                    'Already opened, bring in focus
                    ShowWindow(CInt(document.CompanionWindowHandle), SwRestore)
                    SetForegroundWindow(CInt(document.CompanionWindowHandle))
                    Exit Sub
                Else
                    Dim fi As New FileInfo(document.FilePath)
                    ' The base name is the document's file name with its extension removed, for
                    ' example "Plan.abc" becomes "Plan" inside the hidden folder.
                    Dim basePath As String = Path.Combine(AppUtilities.HiddenDataFolder, fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length))
                    filepath = basePath & StringPool.ResolveString("", 63261)
                    Dim i As Integer = 1
                    ' Numbered names are tried from 1 upward until a free one is found, and after
                    ' 500 attempts the thrown exception reaches the outer handler, which logs it
                    ' and shows its message.
                    Do While File.Exists(filepath)
                        filepath = basePath & StringPool.ResolveString("", 61584) & i & StringPool.ResolveString("", 57774)
                        i += 1
                        If i > 500 Then
                            Throw New Exception(StringPool.ResolveString("", 58642))
                        End If
                    Loop

                    File.WriteAllBytes(filepath, document._extraData)

                    ' Any reply file left over from an earlier run is deleted, so the polling loop
                    ' below only sees the file written after this launch.
                    handleFile = filepath & StringPool.ResolveString("", 61425)
                    If File.Exists(handleFile) Then File.Delete(handleFile)
                    ' The prefix is added after handleFile has been derived, so handleFile is
                    ' built from the bare path while only the launch argument carries the prefix.
                    filepath = StringPool.ResolveString("", 57850) & filepath
                End If
            End If

            ' The notice is skipped once the registry flag is True, and the checkbox result is
            ' written back whichever message branch ran.
            If AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 61645), False) = False Then
                Dim dontShowAgain As Boolean = False
                Dim checkText As String = StringCodec.Format(StringPool.ResolveString("", 61794), New String() {})
                Dim textmessage As String = String.Empty

                ' There are three cases: with no document an information message is shown, with a
                ' document but no data file an OK/Cancel prompt appears and Cancel aborts before
                ' launch, and with a data file an information message is shown.
                If filepath = String.Empty Then
                    If document Is Nothing Then
                        textmessage = StringCodec.Format(StringPool.ResolveString("", 58258), New String() {})
                        AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.Information, checkText, dontShowAgain)
                    Else
                        textmessage = StringCodec.Format(StringPool.ResolveString("", 61707), New String() {}) & StringPool.ResolveString("", 63154) & StringCodec.Format(StringPool.ResolveString("", 60906), New String() {})
                        If AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.OkCancel Or AppUtilities.DialogButtons.Question, checkText, dontShowAgain) <> MsgBoxResult.Ok Then Exit Sub
                    End If
                Else
                    textmessage = StringCodec.Format(StringPool.ResolveString("", 58927), New String() {}) & StringPool.ResolveString("", 63154) & StringCodec.Format(StringPool.ResolveString("", 60980), New String() {})
                    AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.Information, checkText, dontShowAgain)
                End If
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 61645), dontShowAgain)
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The 40000 ms limit for the reply file is measured from just before the process
            ' starts.
            Dim maxwait As UInt64 = AppUtilities.GetUptimeMilliseconds() + 40000
            'Application start
            Call Process.Start(companionPath, filepath)


            If filepath = String.Empty Then Exit Sub

            ' The loop checks every 100 ms on the calling thread and gives up once the 40-second
            ' limit passes.
            While Not File.Exists(handleFile)
                Threading.Thread.Sleep(100)
                Dim currenttime As UInt64 = AppUtilities.GetUptimeMilliseconds()
                If currenttime > maxwait Then
                    Exit While
                End If

                If Not overlayShown AndAlso currenttime > overlayTime Then
                    ShowLoadingOverlay(My.Resources.Resources.BinaryResource16, StringCodec.Format(StringPool.ResolveString("", 61266), New String() {}))
                    overlayShown = True
                End If
            End While
            ' On timeout no reply file exists, so the method returns and the document's handle is
            ' left unchanged.
            If Not File.Exists(handleFile) Then Exit Sub


            Dim filedata() As Byte = Nothing
            maxwait = AppUtilities.GetUptimeMilliseconds() + 5000
            'Read bytes
            While filedata Is Nothing OrElse filedata.Length = 0
                Try
                    filedata = File.ReadAllBytes(handleFile)
                    Exit While
                Catch ex As Exception
                    'Wait
                    Threading.Thread.Sleep(100)
                End Try

                Dim currenttime As UInt64 = AppUtilities.GetUptimeMilliseconds()
                If currenttime > maxwait Then Exit While

                If Not overlayShown AndAlso currenttime > overlayTime Then
                    ShowLoadingOverlay(My.Resources.Resources.BinaryResource16, StringCodec.Format(StringPool.ResolveString("", 61266), New String() {}))

                    overlayShown = True
                End If
            End While

            ' A missing or empty reply leaves the stored handle as it was.
            If filedata Is Nothing OrElse filedata.Length = 0 Then Exit Sub

            ' The first four bytes are read as an Int32 in machine byte order, so a reply shorter
            ' than four bytes throws and is handled by the outer Catch.
            document.CompanionWindowHandle = New IntPtr(BitConverter.ToInt32(filedata, 0))

        Catch exa As Exception
            AppUtilities.LogException(exa, StringPool.ResolveString("", 60917), "")
            AppUtilities.ShowMessage(Me, exa.Message, AppUtilities.DialogButtons.Exclamation)
        Finally
            ' This runs on every exit path, so the cursor is reset and the overlay hidden even
            ' after an early return or an exception.
            Me.Cursor = Cursors.Default
            HideLoadingOverlay()
        End Try

    End Sub


    Private Sub SetLanguage(ByVal language As LocalizationStore.LanguageId)
        Try
            Select Case language
                ' Values outside 0 to 26 match no case and are ignored, leaving the language and
                ' registry untouched.
                Case 0 To 26
                    LocalizationStore.CurrentLanguage = language
                    Me.Cursor = Cursors.WaitCursor
                    ' The form stays disabled while the texts are reapplied, and the Finally block
                    ' re-enables it even if ApplyLocalizedText throws.
                    Me.Enabled = False
                    ApplyLocalizedText()
                    AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 63592), LocalizationStore.GetCode(language))
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62234), "")
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub UpdateCommandStates()
        Try
            ' These five commands are enabled only while at least one document is open, and the
            ' page controls are then refreshed separately.
            _ribbonBar.FindControl(Nothing, 31400, Nothing, Nothing).Enabled = _documents.Count <> 0

            _ribbonBar.FindControl(Nothing, 32200, Nothing, Nothing).Enabled = _documents.Count <> 0

            _ribbonBar.FindControl(Nothing, 32201, Nothing, Nothing).Enabled = _documents.Count <> 0
            _ribbonBar.FindControl(Nothing, 32202, Nothing, Nothing).Enabled = _documents.Count <> 0

            _ribbonBar.FindControl(Nothing, 32203, Nothing, Nothing).Enabled = _documents.Count <> 0

            UpdatePageControls()

        Catch exp As Exception
            AppUtilities.LogException(exp, StringPool.ResolveString("", 61777), "")
        End Try

    End Sub

    Private Sub UpdatePageControls()
        Try

            If _ribbonBar Is Nothing Then Exit Sub
            Dim document As PrintLayout = ActiveDocument
            If document IsNot Nothing Then

                ' For page 1 of 3, controls 33100 and 33101 are disabled while 33102 and 33103
                ' stay enabled; on page 3 of 3 the opposite holds.
                _ribbonBar.FindControl(Nothing, 33100, Nothing, Nothing).Enabled = document.CurrentPage > 1
                _ribbonBar.FindControl(Nothing, 33101, Nothing, Nothing).Enabled = document.CurrentPage > 1
                _ribbonBar.FindControl(Nothing, 33102, Nothing, Nothing).Enabled = document.CurrentPage < document.PageCount
                _ribbonBar.FindControl(Nothing, 33103, Nothing, Nothing).Enabled = document.CurrentPage < document.PageCount

                _txtPage.Enabled = True
                _txtPage.ForeColor = SystemColors.MenuText

                ' The box is rewritten only when its numeric value differs from the current page,
                ' so text that already matches is left alone.
                If CDbl(_txtPage.Text) <> document.CurrentPage Then _txtPage.Text = CStr(document.CurrentPage)

            Else

                ' With no active document, all four page controls are disabled and the box is
                ' greyed out and shows 0.
                _ribbonBar.FindControl(Nothing, 33100, Nothing, Nothing).Enabled = False
                _ribbonBar.FindControl(Nothing, 33101, Nothing, Nothing).Enabled = False
                _ribbonBar.FindControl(Nothing, 33102, Nothing, Nothing).Enabled = False
                _ribbonBar.FindControl(Nothing, 33103, Nothing, Nothing).Enabled = False

                _txtPage.Enabled = False
                _txtPage.ForeColor = SystemColors.GrayText
                _txtPage.Text = CStr(0)

            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 61537), "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same 0 to 26 range check and registry write as SetLanguage, but leaves the
    ''' cursor and the form's enabled state alone, and it is reachable from outside the form.
    ''' </summary>
    Public Sub ApplyLanguage(ByVal index As Integer)
        Try
            Select Case CType(index, LocalizationStore.LanguageId)
                Case 0 To 26
                    LocalizationStore.CurrentLanguage = CType(index, LocalizationStore.LanguageId)
                    ApplyLocalizedText()
                    AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 63592), LocalizationStore.GetCode(CType(index, LocalizationStore.LanguageId)))
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62596), "")
        End Try
    End Sub

End Class
