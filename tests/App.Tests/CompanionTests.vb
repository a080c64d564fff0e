Imports CompanionStandIn

' Open in the companion program (ribbon 35100, MainForm.OpenInCompanionProgram) with the companion stand-in (stubs/companion),
' the website in its place, and the links and html of the welcome page and the side panel (inert web browsers here).
Public Class CompanionTests

    ' Runs action while a timer answers every MessageDialog that opens: ticks its check box when tick is set and
    ' closes it. Returns the messages of the dialogs, in order.
    Private Shared Function AnswerMessagesDuring(action As Action, tick As Boolean) As List(Of String)
        Dim messages As New List(Of String)
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each open As Form In Application.OpenForms
                                           Dim dialog As MessageDialog = TryCast(open, MessageDialog)
                                           If dialog IsNot Nothing AndAlso dialog.Visible Then
                                               messages.Add(dialog.MessageLabel.Text)
                                               dialog.DontAskAgainBox.Checked = tick
                                               dialog.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

    ' The handle files that the companion wrote into the program's data folder.
    Private Shared Function HandleFiles() As List(Of String)
        Return New List(Of String)(Directory.GetFiles(AppUtilities.HiddenDataFolder, "*" & Companion.HandleFileSuffix))
    End Function

    ' The new handle file, with the companion's process id in it, and the data file it belongs to.
    Private Shared Function NewHandleFile(before As List(Of String), ByRef dataFile As String, ByRef id As Integer) As String
        Dim added As List(Of String) = HandleFiles()
        added.RemoveAll(Function(f) before.Contains(f))
        Assert.Single(added)
        dataFile = added(0).Substring(0, added(0).Length - Companion.HandleFileSuffix.Length)
        id = BitConverter.ToInt32(File.ReadAllBytes(added(0)), 0)
        Return added(0)
    End Function

    Private Shared Sub EndCompanion(id As Integer)
        If id = 0 Then Return
        Try
            Using companionProcess As Process = Process.GetProcessById(id)
                companionProcess.Kill()
                companionProcess.WaitForExit(5000)
            End Using
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is InvalidOperationException
            ' already ended
        End Try
    End Sub

    ' Raises a browser's Navigating event as a click on a link of its page does.
    Private Shared Function Navigate(browser As WebBrowser, url As String) As WebBrowserNavigatingEventArgs
        Dim args As New WebBrowserNavigatingEventArgs(New Uri(url), String.Empty)
        GetType(WebBrowser).GetMethod("OnNavigating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(browser, {args})
        Return args
    End Function

    <Fact>
    Public Sub CompanionStartsWithTheExtraDataAndTheSecondClickBringsTheSameOneForward()
        Dim extra As Byte() = {7, 1, 2, 3, 250, 0, 9}
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "printed.bimc", New TestDocuments.Header With {.Extra = extra})
        Companion.Register(TestDocuments.NewFolder())
        AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 61645), False)
        Dim id As Integer = 0
        Try
            Using form As New MainForm()
                form.Show()
                Application.DoEvents()
                form.OpenDocuments({path})
                Dim before As List(Of String) = HandleFiles()

                Assert.Single(AnswerMessagesDuring(Sub() StartTests.ClickRibbonControl(form, 35100), False))
                Dim dataFile As String = Nothing
                Dim handleFile As String = NewHandleFile(before, dataFile, id)
                ' the chunk as the document stores it (encoded with the document's key, as PrintLayout reads it)
                Dim stored As Byte() = CType(extra.Clone(), Byte())
                RecordHelpers.ApplyXorKey(stored)
                Assert.Equal(stored, File.ReadAllBytes(dataFile))
                Assert.False(Process.GetProcessById(id).HasExited)

                Dim folder As String() = Directory.GetFiles(AppUtilities.HiddenDataFolder, "*" & StringPool.ResolveString("", 63261) & "*")
                Assert.Empty(AnswerMessagesDuring(Sub() StartTests.ClickRibbonControl(form, 35100), False))
                Assert.Equal(folder, Directory.GetFiles(AppUtilities.HiddenDataFolder, "*" & StringPool.ResolveString("", 63261) & "*"))
                Assert.Equal(id, BitConverter.ToInt32(File.ReadAllBytes(handleFile), 0))
                Assert.False(Process.GetProcessById(id).HasExited)
                form.Close()
            End Using
        Finally
            EndCompanion(id)
            Companion.Unregister()
        End Try
    End Sub

    <Fact>
    Public Sub ConsentOnceTickedIsKeptAndAClosedCompanionIsStartedAnew()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "again.bimc", New TestDocuments.Header With {.Extra = {1, 2, 3}})
        Companion.Register(TestDocuments.NewFolder())
        AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 61645), False)
        Dim first As Integer = 0
        Dim second As Integer = 0
        Try
            Using form As New MainForm()
                form.Show()
                Application.DoEvents()
                form.OpenDocuments({path})
                Dim dataFile As String = Nothing

                Dim before As List(Of String) = HandleFiles()
                Assert.Single(AnswerMessagesDuring(Sub() StartTests.ClickRibbonControl(form, 35100), True))
                NewHandleFile(before, dataFile, first)
                EndCompanion(first)

                before = HandleFiles()
                Assert.Empty(AnswerMessagesDuring(Sub() StartTests.ClickRibbonControl(form, 35100), False))
                NewHandleFile(before, dataFile, second)
                Assert.NotEqual(first, second)
                Assert.Equal(3, File.ReadAllBytes(dataFile).Length)
                form.Close()
            End Using
        Finally
            EndCompanion(first)
            EndCompanion(second)
            Companion.Unregister()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutACompanionTheWebsiteIsOpenedInstead()
        Companion.Unregister()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "site.bimc", New TestDocuments.Header With {.Extra = {1, 2, 3}})
        AppUtilities.WriteRegistryValue(StringPool.ResolveString("", 61645), False)
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            form.OpenDocuments({path})
            Dim before As List(Of String) = HandleFiles()

            ' The website's address is hidden (a placeholder here) and there is no browser: starting it fails, and the
            ' user is shown why; no consent is asked, no data written, no companion started.
            Dim messages As List(Of String) = AnswerMessagesDuring(Sub() StartTests.ClickRibbonControl(form, 35100), False)
            Assert.Equal({New ComponentModel.Win32Exception(2).Message}, messages.ToArray())
            Assert.Empty(Directory.GetFiles(AppUtilities.HiddenDataFolder, "*" & StringPool.ResolveString("", 63261) & "*"))
            Assert.Equal(before, HandleFiles())
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SidePanelHtmlHoldsTheDocumentsHeaderValues()
        Dim path As String = TestDocuments.Make(TestDocuments.NewFolder(), "panel.bimc", New TestDocuments.Header With {.Comment = "Left pallet, lot 4711"})
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            form.OpenDocuments({path})

            Assert.True(form._wbSidebar.Visible)
            Assert.Contains("<td>Left pallet, lot 4711</td>", form.DetailsHtml)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub WelcomePageLinkAddInfoOpensTheOpenFileDialog()
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            Dim title As String = Nothing
            Dim navigation As WebBrowserNavigatingEventArgs = Nothing
            Using timer As New Timer With {.Interval = 200}
                AddHandler timer.Tick, Sub()
                                           For Each open As Form In Application.OpenForms
                                               If open IsNot form AndAlso open.Visible Then
                                                   title = open.Text
                                                   open.Close()
                                                   Exit For
                                               End If
                                           Next
                                       End Sub
                timer.Start()
                navigation = Navigate(form._wbWelcome, "about:blank#addinfo")
            End Using

            Assert.True(navigation.Cancel)
            Assert.Equal(form._ofdMain.Title, title)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SidePanelLinkTogglesThePanelBetweenWideAndNarrow()
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()

            Assert.True(Navigate(form._wbSidebar, "http://eldano.example/panel").Cancel)
            Assert.Equal(ImageHelpers.ScaleAndRound(240), form._wbSidebar.Width)
            Navigate(form._wbSidebar, "http://eldano.example/panel")
            Assert.Equal(ImageHelpers.ScaleAndRound(36), form._wbSidebar.Width)
            form.Close()
        End Using
    End Sub

End Class
