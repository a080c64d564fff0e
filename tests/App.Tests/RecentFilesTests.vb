Imports System.Reflection

Public Class RecentFilesTests

    Private Shared Sub Promote(form As MainForm, path As String)
        GetType(MainForm).GetMethod("PromoteRecentFile", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {path})
    End Sub

    ' Fills the recent-files popup (31201) as the program does before it opens; returns the files it lists, in order.
    Private Shared Function PopupFiles(form As MainForm, Optional items As List(Of Object) = Nothing) As List(Of String)
        Dim bar As Object = CType(form._cmbRibbon.FindControl(Nothing, 31200, Nothing, Nothing), Object).CommandBar
        GetType(MainForm).GetMethod("PopulateFileMenu", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {bar})
        Dim files As New List(Of String)
        For Each control As Object In bar.Controls
            If control.Id >= 31204 AndAlso control.Id <= 31219 Then
                files.Add(CStr(control.Parameter))
                If items IsNot Nothing Then items.Add(control)
            End If
        Next
        Return files
    End Function

    ' Clears the list as 31203 does, answering its question.
    Private Shared Sub ResetList(form As MainForm, answer As DialogResult)
        StartTests.CloseDialogDuring(Of MessageDialog)(Sub() GetType(MainForm).GetMethod("ResetRecentList", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing), answer)
    End Sub

    <Fact>
    Public Sub RecentFilesSurviveARestartOpenFromThePopupAndAreCleared()
        Dim folder As String = TestDocuments.NewFolder()
        Dim paths As String() = {TestDocuments.Make(folder, "r1.bimc"), TestDocuments.Make(folder, "r2.bimc"), TestDocuments.Make(folder, "r3.bimc")}
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            form.OpenDocuments(paths)
            form.Close()
        End Using
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            Dim items As New List(Of Object)
            Dim listed As List(Of String) = PopupFiles(form, items)
            Assert.Equal({paths(2), paths(1), paths(0)}, listed.Take(3).ToArray())

            items(1).GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(items(1), Nothing)
            Assert.Equal(paths(1), form._tabDocuments.SelectedTab.Tag)

            ResetList(form, DialogResult.No)
            Assert.Equal(listed.Count, PopupFiles(form).Count)
            ResetList(form, DialogResult.Yes)
            Assert.Empty(PopupFiles(form))
            ' the file reopened from the list before the clear is listed again when it is opened after it
            GetType(MainForm).GetMethod("CloseTabs", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {False})
            form.OpenDocuments({paths(1)})
            Assert.Equal({paths(1)}, PopupFiles(form))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheListKeepsSixteenNewestFirstWithoutDuplicatesOrMissingFiles()
        Dim folder As String = TestDocuments.NewFolder()
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            Dim paths As New List(Of String)
            For index As Integer = 1 To 17
                paths.Add(IO.Path.Combine(folder, "f" & index & ".bimc"))
                File.WriteAllText(paths.Last(), "x")
                Promote(form, paths.Last())
            Next
            Promote(form, paths(10))
            File.Delete(paths(15))

            Dim listed As List(Of String) = PopupFiles(form)
            Assert.Equal(15, listed.Count)
            Assert.Equal(paths(10), listed(0))
            Assert.Equal(paths(16), listed(1))
            Assert.DoesNotContain(paths(0), listed)
            Assert.DoesNotContain(paths(15), listed)
            Assert.Equal(listed.Count, listed.Distinct().Count())

            ResetList(form, DialogResult.No)
            Assert.Equal(listed, PopupFiles(form))
            form.Close()
        End Using
    End Sub

End Class
