' The program's pool of hidden strings. Their data is hidden from readers and is not part of this source:
' a call that passes its own text gets that text back; a hidden one ("") gets a placeholder made of its id's
' decimal digits. Where a framework call rejects such a placeholder and that stops a job, the id's placeholder
' is empty instead; those ids are listed in EmptyIds with the reason.
Friend Module StringPool

    ' 58091: OpenFileDialog.Filter rejects a filter without "|" (InitializeComponent of MainForm).
    ' 58455: New CultureInfo(...) rejects an unknown culture name (StringCodec's culture).
    ' 57708: String.EndsWith with it is the document filter of drag-and-drop (MainForm.HandleDragDrop): a placeholder refuses every file.
    Private ReadOnly EmptyIds As Integer() = {58091, 58455, 57708}
    ' Hidden resources (Resources.resx) hold their id's digits the same way; empty are those that
    ' LocalizationStore.GetAbbreviation returns, since New CultureInfo(...) rejects them (MainForm.ApplyLocalizedText),
    ' and String39 and String33, around the DataTable filter of LocalizationStore.FindText/GetText, which rejects them.

    Public Function ResolveString(text As String, id As Integer) As String
        If text <> String.Empty Then Return text
        If Array.IndexOf(EmptyIds, id) >= 0 Then Return String.Empty
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
