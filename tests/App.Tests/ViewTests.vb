Imports System.Reflection

Public Class ViewTests

    Private Shared Function Call_(form As MainForm, name As String, ParamArray args As Object()) As Object
        Return GetType(MainForm).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, args)
    End Function

    Private Shared Function OpenForm(ParamArray paths As String()) As MainForm
        My.Application.PendingFiles.AddRange(paths)
        Dim form As New MainForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    <Fact>
    Public Sub DocumentsFromTheCommandLineOpenInTabsAndClosingTheLastBringsBackTheWelcome()
        Dim folder As String = TestDocuments.NewFolder()
        Dim first As String = TestDocuments.Make(folder, "first.bimc")
        Dim second As String = TestDocuments.Make(folder, "second.bimc", New TestDocuments.Header With {.Pages = 3})
        Using form As MainForm = OpenForm(first, second)
            Assert.Equal(2, form._tabDocuments.TabCount)
            Assert.Equal(second, form._tabDocuments.SelectedTab.Tag)
            Assert.False(form._tlpWelcome.Visible)

            Call_(form, "NavigatePage", MainFormNavigation("Next"), 0)
            Call_(form, "CloseTabs", True)
            Application.DoEvents()
            Assert.Equal(0, form._tabDocuments.SelectedIndex)
            Assert.Equal(first, form._tabDocuments.SelectedTab.Tag)
            CloseAllBringsBackTheWelcome(form)
            form.Close()
        End Using
    End Sub

    Private Shared Sub CloseAllBringsBackTheWelcome(form As MainForm)
        Call_(form, "CloseTabs", False)
        Application.DoEvents()
        Assert.Equal(0, form._tabDocuments.TabCount)
        Assert.True(form._tlpWelcome.Visible)
    End Sub

    ' Checks that the selected tab is the one of path and that its page is the one shown.
    Private Shared Sub AssertShown(form As MainForm, path As String)
        Assert.Equal(path, form._tabDocuments.SelectedTab.Tag)
        Assert.True(form._tabDocuments.SelectedTab.Visible)
        Assert.Equal(path, Active(form).FilePath)
    End Sub

    <Fact>
    Public Sub ClosingATabLeavesTheChosenNeighbourSelectedAndShown()
        Dim folder As String = TestDocuments.NewFolder()
        Dim paths As String() = Array.ConvertAll({"a", "b", "c", "d"}, Function(name) TestDocuments.Make(folder, name & ".bimc"))
        Using form As MainForm = OpenForm(paths(0), paths(1), paths(2))
            form.OpenDocuments({paths(2)})
            ' the close icon of the first tab, left of the selected one: the mouse moves onto it and clicks it
            Dim documents As Dictionary(Of String, PrintLayout) = CType(GetType(MainForm).GetField("_documents", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), Dictionary(Of String, PrintLayout))
            Dim icon As Rectangle = documents(paths(0)).CloseIconBounds
            Dim onIcon As New MouseEventArgs(MouseButtons.Left, 1, icon.X + icon.Width \ 2, icon.Y + icon.Height \ 2, 0)
            Call_(form, "UpdateHoverCursor", form._tabDocuments, onIcon)
            Call_(form, "CloseEntryOnClick", form._tabDocuments, onIcon)
            Application.DoEvents()
            AssertShown(form, paths(2))

            ' the selected first tab: the code chooses the new first tab
            form.OpenDocuments({paths(3)})
            form.OpenDocuments({paths(1)})
            Call_(form, "CloseTabs", True)
            Application.DoEvents()
            AssertShown(form, paths(2))

            CloseAllBringsBackTheWelcome(form)
            form.Close()
        End Using
    End Sub

    Private Shared Function Active(form As MainForm) As PrintLayout
        Return CType(GetType(MainForm).GetProperty("ActiveDocument", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), PrintLayout)
    End Function

    <Fact>
    Public Sub TheLoadingBoxNoLongerCoversThePageOnceHiddenAndShowsAgainTheNextTime()
        Using form As MainForm = OpenForm(TestDocuments.Make(TestDocuments.NewFolder(), "overlay.bimc"))
            Call_(form, "ShowLoadingOverlay", Nothing, "")
            Call_(form, "HideLoadingOverlay")
            Application.DoEvents()
            Assert.False(form._tlpMessage.Visible)
            Assert.True(form._tabDocuments.SelectedTab.Visible)

            Call_(form, "ShowLoadingOverlay", Nothing, "")
            Assert.True(form._tlpMessage.Visible)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ZoomStepsStayWithinTheirBoundsAndFitFollowsTheTab()
        Using form As MainForm = OpenForm(TestDocuments.Make(TestDocuments.NewFolder(), "zoom.bimc"))
            Dim document As PrintLayout = Active(form)
            Dim start As Single = document.Zoom
            Assert.Equal(start + 0.25F, CSng(Call_(form, "StepZoom", True, CByte(25))), 3)
            Assert.Equal(start + 0.25F, document.PendingZoom, 3)
            document.PendingZoom = 15.9F
            Call_(form, "StepZoom", True, CByte(25))
            Assert.Equal(15.9F, document.PendingZoom, 3)

            Dim fitWidth As Single = CSng(Call_(form, "CalculateFitZoom", document, RecordHelpers.FitMode.FitWidth))
            Dim fitPage As Single = CSng(Call_(form, "CalculateFitZoom", document, RecordHelpers.FitMode.FitPage))
            Assert.True(fitWidth > 0.25F AndAlso fitPage <= fitWidth)
            Assert.Equal(1.0F, CSng(Call_(form, "CalculateFitZoom", document, CType(0, RecordHelpers.FitMode))))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PageNavigationStopsAtTheFirstAndLastPage()
        Using form As MainForm = OpenForm(TestDocuments.Make(TestDocuments.NewFolder(), "pages.bimc", New TestDocuments.Header With {.Pages = 3}))
            Dim document As PrintLayout = Active(form)
            Call_(form, "NavigatePage", MainFormNavigation("Last"), 0)
            Assert.Equal(3, document.CurrentPage)
            Call_(form, "NavigatePage", MainFormNavigation("Next"), 0)
            Assert.Equal(3, document.CurrentPage)
            Call_(form, "NavigatePage", MainFormNavigation("Number"), 2)
            Assert.Equal(2, document.CurrentPage)
            Call_(form, "NavigatePage", MainFormNavigation("Number"), 4)
            Assert.Equal(2, document.CurrentPage)
            Call_(form, "NavigatePage", MainFormNavigation("First"), 0)
            Call_(form, "NavigatePage", MainFormNavigation("Previous"), 0)
            Assert.Equal(1, document.CurrentPage)
            form.Close()
        End Using
    End Sub

    Private Shared Function MainFormNavigation(name As String) As Object
        Return [Enum].Parse(GetType(MainForm).GetNestedType("NavigationAction", BindingFlags.NonPublic), name)
    End Function

    <Fact>
    Public Sub DroppedDocumentsOpenOnceAndOpeningOneAgainSelectsItsTab()
        Dim folder As String = TestDocuments.NewFolder()
        Dim first As String = TestDocuments.Make(folder, "drop1.bimc")
        Dim second As String = TestDocuments.Make(folder, "drop2.bimc")
        Using form As MainForm = OpenForm()
            Dim data As New DataObject(DataFormats.FileDrop, New String() {first, second})
            Call_(form, "HandleDragDrop", form, New DragEventArgs(data, 0, 10, 10, DragDropEffects.All, DragDropEffects.None))
            Assert.Equal(2, form._tabDocuments.TabCount)

            form.OpenDocuments({first})
            Assert.Equal(2, form._tabDocuments.TabCount)
            Assert.Equal(first, form._tabDocuments.SelectedTab.Tag)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AFileWithoutTheDocumentMarkIsRefusedWithTheProgramsMessage()
        Dim bad As String = IO.Path.Combine(TestDocuments.NewFolder(), "bad.bimc")
        File.WriteAllBytes(bad, New Byte(99) {})
        Using form As MainForm = OpenForm()
            Assert.NotNull(StartTests.CloseDialogDuring(Of MessageDialog)(Sub() form.OpenDocuments({bad})))
            Assert.Equal(0, form._tabDocuments.TabCount)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheWindowPlacementComesBackAtTheNextStart()
        Dim placed As New Rectangle(40, 30, 900, 640)
        Using form As MainForm = OpenForm()
            form.WindowState = FormWindowState.Normal
            form.Bounds = placed
            Application.DoEvents()
            form.Close()
        End Using
        Using form As MainForm = OpenForm()
            Assert.Equal(FormWindowState.Normal, form.WindowState)
            Assert.Equal(placed.Size, form.Size)
            form.Close()
        End Using
    End Sub

End Class
