Imports System.IO
Imports XtremeCommandBars

Partial Friend Class MainForm

    Inherits System.Windows.Forms.Form


    Private Sub OpenInCompanionProgram()
        Try
            Dim application As String = AppUtilities.InstalledExecutablePath

            If application = String.Empty Then
                Process.Start(AppUtilities.WebsiteText)
                Exit Sub
            End If

            Dim waittime As UInt64 = AppUtilities.GetUptimeMilliseconds() + 5000
            Dim canshowmsg As Boolean = False
            Dim filepath As String = String.Empty
            Dim tmpfile As String = String.Empty
            Dim tcontrol As PrintLayout = ActiveDocument

            If tcontrol IsNot Nothing AndAlso tcontrol.Info.SVGDataLoaded AndAlso tcontrol._extraData IsNot Nothing AndAlso tcontrol._extraData.Length > 0 Then
                If CInt(tcontrol.Handle) <> 0 AndAlso IsWindow(CInt(tcontrol.Handle)) Then
                    'Already opened, bring in focus
                    ShowWindow(CInt(tcontrol.Handle), 9)
                    SetForegroundWindow(CInt(tcontrol.Handle))
                    Exit Sub
                Else
                    Dim fi As New FileInfo(tcontrol.FilePath)
                    Dim protofilepath As String = Path.Combine(AppUtilities.HiddenDataFolder, fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length))
                    filepath = protofilepath & StringPool.ResolveString("", 63261)
                    Dim i As Integer = 1
                    Do While File.Exists(filepath)
                        filepath = protofilepath & StringPool.ResolveString("", 61584) & i & StringPool.ResolveString("", 57774)
                        i += 1
                        If i > 500 Then
                            Throw New Exception(StringPool.ResolveString("", 58642))
                        End If
                    Loop

                    File.WriteAllBytes(filepath, tcontrol._extraData)

                    tmpfile = filepath & StringPool.ResolveString("", 61425)
                    If File.Exists(tmpfile) Then File.Delete(tmpfile)
                    filepath = StringPool.ResolveString("", 57850) & filepath
                End If
            End If

            If AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 61645), False) = False Then
                Dim accept As Boolean = False
                Dim captiontext As String = StringCodec.Format(StringPool.ResolveString("", 61794), New String() {})
                Dim textmessage As String = String.Empty

                If filepath = String.Empty Then
                    If tcontrol Is Nothing Then
                        textmessage = StringCodec.Format(StringPool.ResolveString("", 58258), New String() {})
                        AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.Information, captiontext, accept)
                    Else
                        textmessage = StringCodec.Format(StringPool.ResolveString("", 61707), New String() {}) & StringPool.ResolveString("", 63154) & StringCodec.Format(StringPool.ResolveString("", 60906), New String() {})
                        If AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.OkCancel Or AppUtilities.DialogButtons.Question, captiontext, accept) <> MsgBoxResult.Ok Then Exit Sub
                    End If
                Else
                    textmessage = StringCodec.Format(StringPool.ResolveString("", 58927), New String() {}) & StringPool.ResolveString("", 63154) & StringCodec.Format(StringPool.ResolveString("", 60980), New String() {})
                    AppUtilities.ShowMessageWithCheck(Me, textmessage, AppUtilities.DialogButtons.Information, captiontext, accept)
                End If
                AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 61645), accept)
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim maxwait As UInt64 = AppUtilities.GetUptimeMilliseconds() + 40000
            'Application start
            Call Process.Start(application, filepath)


            If filepath = String.Empty Then Exit Sub

            While Not File.Exists(tmpfile)
                Threading.Thread.Sleep(100)
                Dim currenttime As UInt64 = AppUtilities.GetUptimeMilliseconds()
                If currenttime > maxwait Then
                    Exit While
                End If

                If Not canshowmsg AndAlso currenttime > waittime Then
                    ShowLoadingOverlay(My.Resources.Resources.BinaryResource16, StringCodec.Format(StringPool.ResolveString("", 61266), New String() {}))
                    canshowmsg = True
                End If
            End While
            If Not File.Exists(tmpfile) Then Exit Sub


            Dim filedata() As Byte = Nothing
            maxwait = AppUtilities.GetUptimeMilliseconds() + 5000
            'Read bytes
            While filedata Is Nothing OrElse filedata.Length = 0
                Try
                    filedata = File.ReadAllBytes(tmpfile)
                    Exit While
                Catch ex As Exception
                    'Wait
                    Threading.Thread.Sleep(100)
                End Try

                Dim currenttime As UInt64 = AppUtilities.GetUptimeMilliseconds()
                If currenttime > maxwait Then Exit While

                If Not canshowmsg AndAlso currenttime > waittime Then
                    ShowLoadingOverlay(My.Resources.Resources.BinaryResource16, StringCodec.Format(StringPool.ResolveString("", 61266), New String() {}))

                    canshowmsg = True
                End If
            End While

            If filedata Is Nothing OrElse filedata.Length = 0 Then Exit Sub

            Dim tpointer As IntPtr
            Dim newhandler As Integer

            newhandler = BitConverter.ToInt32(filedata, 0)
            tpointer = New IntPtr(newhandler)
            tcontrol.Handle = tpointer

        Catch exa As Exception
            AppUtilities.LogException(exa, StringPool.ResolveString("", 60917), "")
            AppUtilities.ShowMessage(Me, exa.Message, AppUtilities.DialogButtons.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            HideLoadingOverlay()
        End Try

    End Sub


    Private Sub SetLanguage(ByVal language As LocalizationStore.LanguageId)
        Try
            Select Case language
                Case 0 To 26
                    LocalizationStore.CurrentLanguage = language
                    Me.Cursor = Cursors.WaitCursor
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
            Dim rribbonBookMode As CommandBarControl = _ribbonBar.FindControl(Nothing, 31400, Nothing, Nothing)
            Dim rribbonBookModeEnable As Boolean = _documents.Count <> 0
            rribbonBookMode.Enabled = rribbonBookModeEnable

            Dim rribbonBookModeUnlock As CommandBarControl = _ribbonBar.FindControl(Nothing, 32200, Nothing, Nothing)
            Dim rribbonBookModeUnlockEnable As Boolean = _documents.Count <> 0
            rribbonBookModeUnlock.Enabled = rribbonBookModeUnlockEnable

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
            Dim fileC As PrintLayout = ActiveDocument
            If fileC IsNot Nothing Then

                _ribbonBar.FindControl(Nothing, 33100, Nothing, Nothing).Enabled = fileC.Copies > 1
                _ribbonBar.FindControl(Nothing, 33101, Nothing, Nothing).Enabled = fileC.Copies > 1
                _ribbonBar.FindControl(Nothing, 33102, Nothing, Nothing).Enabled = fileC.Copies < fileC.PageCount
                _ribbonBar.FindControl(Nothing, 33103, Nothing, Nothing).Enabled = fileC.Copies < fileC.PageCount

                _txtPage.Enabled = True
                _txtPage.ForeColor = SystemColors.MenuText

                If CDbl(_txtPage.Text) <> fileC.Copies Then _txtPage.Text = CStr(fileC.Copies)

            Else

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
