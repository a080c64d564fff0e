Imports System.Reflection
Imports System.Collections.ObjectModel

Public Class LanguageTests

    <Fact>
    Public Sub ChoosingALanguageTicksItAndItIsReadBackAtTheNextStart()
        Using form As New MainForm()
            form.Show()
            Application.DoEvents()
            Dim chosen As LocalizationStore.LanguageId = LocalizationStore.LanguageId.Language05
            Dim bar As Object = CType(form._cmbRibbon.FindControl(Nothing, 34200, Nothing, Nothing), Object).CommandBar
            For Each item As Object In bar.Controls
                If item.Id = 34202 + CInt(chosen) Then item.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item, Nothing)
            Next
            Assert.Equal(chosen, LocalizationStore.CurrentLanguage)

            GetType(MainForm).GetMethod("UpdateCheckedItems", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {bar})
            For Each control As Object In bar.Controls
                Assert.Equal(control.Id = 34202 + CInt(chosen), CBool(control.Checked))
            Next
            form.Close()
        End Using

        LocalizationStore.CurrentLanguage = LocalizationStore.LanguageId.English
        GetType(My.MyApplication).GetMethod("HandleStartup", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(My.Application, {Nothing, New ApplicationServices.StartupEventArgs(New ReadOnlyCollection(Of String)(New String() {}))})
        Assert.Equal(LocalizationStore.LanguageId.Language05, LocalizationStore.CurrentLanguage)
        My.Application.PendingFiles.Clear()
    End Sub

    <Fact>
    Public Sub EveryLanguageMapsToItsNameAndCodeAndBack()
        For language As LocalizationStore.LanguageId = LocalizationStore.LanguageId.English To LocalizationStore.LanguageId.Language26
            Assert.Equal(language, LocalizationStore.ParseName(LocalizationStore.GetName(language)))
            Assert.Equal(language, LocalizationStore.ParseCode(LocalizationStore.GetCode(language)))
        Next
    End Sub

    <Fact>
    Public Sub ALanguageOutOfRangeBecomesNoneAndAnUnknownTextIsShownAsItsKey()
        LocalizationStore.CurrentLanguage = CType(27, LocalizationStore.LanguageId)
        Assert.Equal(LocalizationStore.LanguageId.None, LocalizationStore.CurrentLanguage)

        LocalizationStore.CurrentLanguage = LocalizationStore.LanguageId.English
        Assert.Equal("No such text anywhere", LocalizationStore.FindText("No such text anywhere", LocalizationStore.CurrentLanguage))
    End Sub

End Class
