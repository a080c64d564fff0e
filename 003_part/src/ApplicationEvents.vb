Namespace My

    ' The application class: starts MainForm as a single instance and keeps the document paths of the command
    ' line (and of later starts) until MainForm says it is ready for them.
    Partial Friend Class MyApplication

        Friend IsReady As Boolean = False
        Friend ReadOnly PendingFiles As New List(Of String)

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.MainForm()
        End Sub

        ' Keeps the document paths, and reads the translations and the saved language before MainForm applies its texts.
        Private Sub HandleStartup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            PendingFiles.AddRange(e.CommandLine)
            LocalizationStore.LoadDataSet()
            Dim savedCode As Object = AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 63592))
            If savedCode IsNot Nothing Then LocalizationStore.CurrentLanguage = LocalizationStore.ParseCode(CStr(savedCode))
        End Sub

        Private Sub HandleStartupNextInstance(sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            If IsReady Then
                Dim form As Global.MainForm = CType(Me.MainForm, Global.MainForm)
                form.OpenDocuments(e.CommandLine.ToArray())
                form.RestoreFromMinimized()
            Else
                PendingFiles.AddRange(e.CommandLine)
            End If
        End Sub

    End Class

End Namespace
