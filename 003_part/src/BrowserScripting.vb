Namespace ljReader

    ' The object that the pages shown in MainForm's web browsers reach as window.external.
    <Runtime.InteropServices.ComVisible(True)>
    Public Class BrowserScripting

        Private ReadOnly _owner As MainForm

        Friend Sub New(owner As MainForm)
            _owner = owner
        End Sub

        Public Sub GoToPage(index As Integer)
            _owner.ApplyLanguage(index)
        End Sub

        Public Sub ApplyModeFromName(modeName As String)
            _owner.ApplyModeFromName(modeName)
        End Sub

        Public Sub StoreElementId(elementId As String)
            _owner.StoreElementId(elementId)
        End Sub

    End Class

End Namespace
