' Wires the main form's ribbon captions and tooltips to the current language, drives printer setup
' and printing for the active document, and opens document files into tabs. Most actions fetch the
' active document through ActiveDocument and do nothing when none is open. For printer dialogs,
' the document's copy and collate values are copied into its Printer settings before the dialog
' opens and copied back only when the dialog is accepted. Opening goes from the file dialog to
' OpenDocuments, which creates a PrintLayout for each new path, stores it in _documents, adds a
' tab tagged with the path, and then refreshes the ribbon, status panes and side panel once at the
' end.
Imports XtremeCommandBars
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Printing

Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Reads the current language's abbreviation into _culture, then sets ribbon captions and
    ''' tooltips by numeric group or control ID; controls use their group's thousand block, e.g.
    ''' 31100 to 31400 under group 31000.
    ''' </summary>
    Private Sub ApplyLocalizedText()
        _culture = New CultureInfo(LocalizationStore.GetAbbreviation(LocalizationStore.CurrentLanguage))

        With _ribbonBar.FindTab(30000)
            .Caption = StringCodec.Format("&Tools", New String() {})
        End With

        With _ribbonBar.FindGroup(31000)
            .Caption = StringCodec.Format("Printer", New String() {})
            ' The group's popup caption is kept equal to the group caption just set.
            .ControlGroupPopup.Caption = .Caption
        End With
        With _ribbonBar.FindControl(, 31100)
            .Caption = StringCodec.Format("Export", New String() {})
        End With
        With _ribbonBar.FindControl(, 31200)
            .Caption = StringCodec.Format("Export", New String() {})
        End With
        With _ribbonBar.FindControl(, 31400)
            .Caption = StringCodec.Format("Print setup", New String() {})
        End With


        With _ribbonBar.FindGroup(32000)
            .Caption = StringCodec.Format("Data extraction", New String() {})
            .ControlGroupPopup.Caption = .Caption
        End With
        With _ribbonBar.FindControl(, 32200)
            .Caption = StringCodec.Format("Data extraction", New String() {})
        End With
        ' Sets the caption of control 32201, the one control in this group not handled inline,
        ' along with its enabled state and its tooltip for the active document.
        UpdatePrinterTooltip()
        With _ribbonBar.FindControl(, 32202)
            .Caption = StringCodec.Format("Settings", New String() {})
        End With
        With _ribbonBar.FindControl(, 32203)
            .Caption = StringCodec.Format("Metadata", New String() {})
        End With

        With _ribbonBar.FindGroup(33000)
            .Caption = StringCodec.Format("Bookmarks", New String() {})
            .ControlGroupPopup.Caption = .Caption
        End With
        With _ribbonBar.FindControl(, 33100)
            .TooltipText = StringCodec.Format("Locate the next bookmark", New String() {})
        End With
        With _ribbonBar.FindControl(, 33101)
            .TooltipText = StringCodec.Format("Locate the previous bookmark", New String() {})
        End With
        With _ribbonBar.FindControl(, 33102)
            .TooltipText = StringCodec.Format("Quickly jump to top of page (double-click TOP)", New String() {})
        End With
        With _ribbonBar.FindControl(, 33103)
            .TooltipText = StringCodec.Format("Quickly jump to page number (double-click PAGE)", New String() {})
        End With
        With _ribbonBar.FindControl(, 33104)
            .Caption = StringCodec.Format("Settings", New String() {})
        End With

        With _ribbonBar.FindGroup(34000)
            .Caption = StringCodec.Format("Documents", New String() {})
            .ControlGroupPopup.Caption = .Caption
        End With
        With _ribbonBar.FindControl(, 34100)
            .Caption = StringCodec.Format("Open", New String() {})
        End With
        With _ribbonBar.FindControl(, 34200)
            .Caption = StringCodec.Format("Open Folder", New String() {})
        End With
        With _ribbonBar.FindControl(, 34300)
            .Caption = StringCodec.Format("Next", New String() {})
        End With
        With _ribbonBar.FindControl(, 34400)
            .Caption = StringCodec.Format("Previous", New String() {})
        End With
        With _ribbonBar.FindControl(, 34500)
            .Caption = StringCodec.Format("Close", New String() {})
        End With
        With _ribbonBar.FindControl(, 34600)
            .Caption = StringCodec.Format("Open disk image", New String() {})
        End With

        With _ribbonBar.FindGroup(35000)
            ' Group 35000 gets no caption, and AllowReduce is set to 0.
            .Caption = String.Empty
            .AllowReduce = 0
        End With
        ' The caption of 35100 depends on AppUtilities.InstalledExecutablePath: "Check for
        ' updates" when it is empty, "New version" otherwise.
        If AppUtilities.InstalledExecutablePath = String.Empty Then
            With _ribbonBar.FindControl(, 35100)
                .Caption = StringCodec.Format("Check for updates", New String() {})
            End With
        Else
            With _ribbonBar.FindControl(, 35100)
                .Caption = StringCodec.Format("New version", New String() {})
            End With
        End If

        ' These views are refreshed after the captions so they pick up the new language.
        ShowWelcomePage()
        UpdateStatusPanes()
        UpdateSidePanel()

    End Sub


    ''' <summary>
    ''' Returns early when the ribbon or control 32201 does not exist yet. With no active document
    ''' the button is disabled and its tooltip cleared; otherwise the tooltip shows the document's
    ''' printer name. Errors are logged, not shown.
    ''' </summary>
    Private Sub UpdatePrinterTooltip()
        Try
            If _ribbonBar Is Nothing Then Exit Sub

            Dim control As CommandBarButton = _ribbonBar.FindControl(, 32201)
            If control Is Nothing Then Exit Sub
            Dim rDoc = ActiveDocument()

            With control
                .Caption = StringCodec.Format("Exporting Images (FullHD JPG)", New String() {})
                If rDoc Is Nothing Then
                    .Enabled = False
                    .TooltipText = String.Empty
                Else
                    .TooltipText = rDoc.Printer.PrinterName
                    .Enabled = True
                End If
            End With

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the export dialog modally for the active document, and Using disposes the form once it
    ''' closes.
    ''' </summary>
    Private Sub ShowExportDialog()
        Try
            Dim rDoc = ActiveDocument()
            If rDoc Is Nothing Then Exit Sub

            Using frm As New ExportDialog(rDoc)
                frm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub


#Region "#printer"
    ''' <summary>
    ''' The first DocumentPropertiesW call, with mode 0, returns the byte size needed for the output
    ''' DEVMODE, which sizes the unmanaged buffer. The second call shows the driver dialog, reads
    ''' the locked input DEVMODE and writes the user's choices into the new buffer.
    ''' </summary>
    Public Function ShowPrinterPropertiesDialog(parentHandle As IntPtr, printerSettings As System.Drawing.Printing.PrinterSettings) As Boolean
        ShowPrinterPropertiesDialog = False

        Dim devMode As IntPtr = printerSettings.GetHdevmode(printerSettings.DefaultPageSettings)
        Dim lockedDevMode As IntPtr = GlobalLock(devMode)
        Dim newDevMode As IntPtr = Marshal.AllocHGlobal(DocumentPropertiesW(parentHandle, IntPtr.Zero, printerSettings.PrinterName, IntPtr.Zero, lockedDevMode, 0))
        Dim result As Integer = DocumentPropertiesW(parentHandle, IntPtr.Zero, printerSettings.PrinterName, newDevMode, lockedDevMode, DmInBuffer Or DmInPrompt Or DmOutBuffer)
        ' A return of 1 means the user accepted the dialog. Only then are the edited values copied
        ' into both the printer settings and their default page settings; any other return leaves
        ' them untouched.
        If (result = 1) Then
            ShowPrinterPropertiesDialog = True
            printerSettings.SetHdevmode(newDevMode)
            printerSettings.DefaultPageSettings.SetHdevmode(newDevMode)
        End If
        ' The handle from GetHdevmode is unlocked and freed here, and the buffer is released after
        ' SetHdevmode has copied from it.
        GlobalUnlock(devMode)
        GlobalFree(devMode)
        Marshal.FreeHGlobal(newDevMode)
    End Function

    ''' <summary>
    ''' Shows the common print setup dialog with the PdPrintSetup flag, seeded with the current
    ''' DEVMODE and DEVNAMES handles, and returns True when the user confirms.
    ''' </summary>
    Private Function ShowPrintSetupDialog(ByVal printerSettings As System.Drawing.Printing.PrinterSettings) As Boolean
        Dim printDialog As New PrintDialogData

        With printDialog
            ' PrintDlg requires the structure's size to be filled in before the call.
            .lStructSize = Marshal.SizeOf(GetType(PrintDialogData))
            .Flags = PdPrintSetup
            .DevMode = printerSettings.GetHdevmode
            .DevNames = printerSettings.GetHdevnames
            .hwndOwner = Me.Handle
            ' On OK, the chosen device mode and names are copied into printerSettings. In both
            ' branches the global handles held in the structure are freed afterwards.
            If PrintDlg(printDialog) Then
                printerSettings.SetHdevmode(.DevMode)
                printerSettings.SetHdevnames(.DevNames)
                GlobalFree(.DevMode)
                GlobalFree(.DevNames)
                Return True
            Else
                GlobalFree(.DevMode)
                GlobalFree(.DevNames)
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Picks the driver properties dialog or the setup dialog. The document's copy count and
    ''' collate flag are pushed into Printer first so the dialog opens with them, and they are read
    ''' back only when the dialog is accepted.
    ''' </summary>
    Private Sub EditPrinterSettings(showProperties As Boolean)
        Dim rDoc = ActiveDocument()
        Try
            If rDoc Is Nothing Then Exit Sub

            ' CopyCount is narrowed to Short to match PrinterSettings.Copies.
            rDoc.Printer.Copies = CType(rDoc.CopyCount, Short)
            rDoc.Printer.Collate = rDoc.Collate

            Dim accepted As Boolean = False
            If showProperties Then
                accepted = ShowPrinterPropertiesDialog(Me.Handle, rDoc.Printer)
            Else
                accepted = ShowPrintSetupDialog(rDoc.Printer)
            End If

            If accepted Then
                rDoc.CopyCount = rDoc.Printer.Copies
                rDoc.Collate = rDoc.Printer.Collate
            End If

        Catch ex As Exception
            ' Failures are both shown to the user and logged.
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Error)
            AppUtilities.LogException(ex, "", "")
        Finally
            ' where the printer's DEVMODE can't be had the dialog throws: the printer still prints one copy
            If rDoc IsNot Nothing Then
                rDoc.Printer.Copies = 1
                rDoc.Printer.Collate = False
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Prints the active document in stages: an optional options dialog, a duplex prompt, then the
    ''' modal PrintProgressForm. Its error message is rethrown so the Catch shows and logs it.
    ''' </summary>
    Private Sub ExecutePrintJob(showOptions As Boolean)
        Try
            Dim rDoc = ActiveDocument()
            If rDoc Is Nothing Then Exit Sub

            If showOptions Then
                Cursor = Cursors.WaitCursor

                Using frm As New PrintOptionsDialog(Me, rDoc)
                    ' Any result other than OK cancels the whole print; Using still disposes the
                    ' dialog, and Finally resets the cursor.
                    If frm.ShowDialog(Me) = DialogResult.OK Then
                        ' OK
                    Else
                        Exit Sub
                    End If
                End Using
                ' Lets the form repaint where the closed dialog was before printing starts.
                Application.DoEvents()
            End If

            ' Once the DuplexOff registry value is True, the duplex question is skipped and the
            ' printer's duplex setting stays as configured.
            If AppUtilities.ReadRegistryValue("DuplexOff", False) = False Then
                ' Asks only when the total page count is above one and the printer is set to a
                ' duplex mode. Pages 3 to 5 with 2 copies give (5 - 3 + 1) * 2 = 6, so it asks;
                ' one page and one copy give 1, so printing goes straight on.
                If (rDoc.LastPrintPage - rDoc.FirstPrintPage + 1) * rDoc.CopyCount > 1 AndAlso rDoc.Printer.CanDuplex AndAlso rDoc.Printer.Duplex > Duplex.Simplex AndAlso AppUtilities.ReadRegistryValue("DuplexOff", False) = False Then

                    Dim duplexQuestion As String = "The printer is duplex.\n\nDo you want the duplex mode to be turned off when the PDF file created?\n\nChange the 'always set page' settings of document type at the menu 'Setting - Default' if you want to always remember your choice."
                    Dim alwaysTurnOff As Boolean = False
                    Dim checkText As String = StringCodec.Format("Always turn off duplex?", New String() {})
                    Cursor = Cursors.Default
                    Dim result As MsgBoxResult = AppUtilities.ShowMessageWithCheck(Me, StringCodec.Format(duplexQuestion, New String() {}), AppUtilities.DialogButtons.Question Or AppUtilities.DialogButtons.YesNoCancel, checkText, alwaysTurnOff)

                    ' The checkbox choice is saved whichever button was pressed.
                    If alwaysTurnOff Then
                        AppUtilities.WriteRegistryValue("DuplexOff", True)
                    End If

                    ' Cancel aborts printing, Yes switches to simplex, and No keeps the printer's
                    ' duplex mode.
                    If result = vbCancel Then
                        Exit Sub
                    End If
                    If result = vbYes Then
                        rDoc.Printer.Duplex = Duplex.Simplex
                    End If
                End If
            End If

            Cursor = Cursors.AppStarting

            Dim msg As String = String.Empty

            ' The progress form runs modally and exposes any failure as ErrorMessage. A non-empty
            ' message is turned into an exception so it follows the same error path as other
            ' failures.
            Using frm As New PrintProgressForm(Me, rDoc)
                frm.ShowDialog()
                msg = frm.ErrorMessage
            End Using

            If msg.Length > 0 Then
                Throw New Exception(msg)
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Error)
            AppUtilities.LogException(ex, "PbData", "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick one or more files, starting in the stored import folder or the Desktop
    ''' when none is stored, and passes the selection to OpenDocuments.
    ''' </summary>
    Private Sub OpenFiles()
        Try
            Dim initialFolder As String = AppUtilities.ReadRegistryValue("ImportFolder", My.Computer.FileSystem.SpecialDirectories.Desktop)

            Dim filepath As String = String.Empty
            Dim filepaths As String() = Nothing
            With _ofdMain
                .FileName = String.Empty
                .InitialDirectory = initialFolder
                .DereferenceLinks = True
                .Title = StringCodec.Format("Open Eldano files", New String() {})
                If .ShowDialog(Me) = DialogResult.OK Then
                    filepath = .FileName
                    Dim objInfo As New System.IO.FileInfo(filepath)
                    ' The folder of the selected file in FileName is stored as ImportFolder for
                    ' the next dialog.
                    AppUtilities.WriteRegistryValue("ImportFolder", objInfo.DirectoryName)

                    filepaths = .FileNames
                End If
            End With
            ' filepath stays empty when the dialog is cancelled, which ends the method before
            ' anything is opened.
            If filepath = String.Empty Then Exit Sub

            ' Lets the form repaint where the dialog was before loading begins.
            Application.DoEvents()

            OpenDocuments(filepaths)

        Catch ex As Exception
            ' Errors here are logged only, with no message to the user.
            AppUtilities.LogException(ex, "DocOpen", "")
        End Try


    End Sub

    ''' <summary>
    ''' Appends a tab titled by BuildTabTitle; because TabPages.Add appends, the new page is the
    ''' last one. The full path goes into Tag, which SelectTabByTag later matches, and into the
    ''' tooltip. Returns Nothing if creation fails.
    ''' </summary>
    Private Function AddDocumentTab(ByVal filePath As String) As TabPage
        AddDocumentTab = Nothing
        Try
            _tabDocuments.TabPages.Add(BuildTabTitle(filePath))

            AddDocumentTab = _tabDocuments.TabPages.Item(_tabDocuments.TabCount - 1)
            AddDocumentTab.Tag = filePath
            AddDocumentTab.BackColor = System.Drawing.SystemColors.Window
            AddDocumentTab.ToolTipText = filePath

            AddHandler AddDocumentTab.Paint, AddressOf PaintTabPage
            AddHandler AddDocumentTab.Scroll, AddressOf OnTabScrolled
            AddHandler AddDocumentTab.MouseMove, AddressOf UpdateTooltip
            AddHandler AddDocumentTab.MouseWheel, AddressOf OnMouseWheel

        Catch ex As Exception
            AppUtilities.LogException(ex, "CreateTabpage", "")
        End Try

    End Function


    ''' <summary>
    ''' Opens each existing path not yet in _documents as a PrintLayout and adds its tab. Paths
    ''' already open are not reloaded but still become the last opened path, so their tab gets
    ''' selected. Missing files are skipped silently.
    ''' </summary>
    Public Sub OpenDocuments(filepaths As String())
        Try
            Dim lastOpenedPath As String = String.Empty
            Cursor = Cursors.WaitCursor

            ' The overlay deadline is two seconds after the start, in uptime milliseconds, so
            ' short imports finish without an overlay.
            Dim overlayTime As ULong = Convert.ToUInt64(AppUtilities.GetUptimeMilliseconds() + 2000)
            ' Raised for the whole loop and cleared before the single UpdateSidePanel call at the
            ' end, and cleared again in Finally when an exception skips that path.
            _suppressSidePanelUpdate = True

            ' n counts every path, including skipped ones, so the overlay's count advances even
            ' for missing or already open files.
            Dim n As Integer = 0

            For Each filepath In filepaths
                n += 1
                If File.Exists(filepath) Then
                    If Not _documents.ContainsKey(filepath) Then

                        Dim rDoc As New PrintLayout(filepath)
                        AddHandler rDoc.ZoomChanged, AddressOf OnDocumentZoomChanged

                        ' The dictionary key and the tab's Tag are the same path, which links a
                        ' tab to its document.
                        _documents.Add(filepath, rDoc)
                        AddDocumentTab(filepath)

                        ApplyDefaultZoom(rDoc)
                        PromoteRecentFile(filepath)

                        _tabDocuments.Visible = True

                        ' Pumps messages after each new file so the new tab repaints during long
                        ' imports.
                        My.Application.DoEvents()

                    End If
                    lastOpenedPath = filepath

                End If

                ' Update the UI to show the progress
                '
                If filepaths.Length > 1 Then
                    If Not _isOverlayShown Then
                        If AppUtilities.GetUptimeMilliseconds() > overlayTime Then
                            ShowLoadingOverlay(My.Resources.BinaryResource09, StringCodec.Format("Importing files ({0}/{1})...", New String() {CStr(n), CStr(filepaths.Length)}))
                            Application.DoEvents()
                        End If
                    Else
                        SetOverlayText(StringCodec.Format("Importing files ({0}/{1})...", New String() {CStr(n), CStr(filepaths.Length)}))
                    End If
                End If
            Next

            ' The refresh runs only when at least one path existed. The last opened tab is then
            ' selected, and the ribbon, status, printer tooltip, zoom, page controls and side
            ' panel are updated once for it.
            If lastOpenedPath <> String.Empty Then
                HideLoadingOverlay()
                SelectTabByTag(lastOpenedPath)
                UpdateCommandStates()
                UpdateOpenButtons()
                UpdateStatusPanes()
                UpdatePrinterTooltip()
                SyncZoomControls(_documents(lastOpenedPath))
                UpdatePageControls()
                _suppressSidePanelUpdate = False
                UpdateSidePanel()
                _tabDocuments.SelectedTab.Refresh()
            End If
        Catch ex As Exception
            AppUtilities.ShowMessage(Me, ex.Message, AppUtilities.DialogButtons.Error)
            AppUtilities.LogException(ex, "OpenDocuments", "")
        Finally
            _suppressSidePanelUpdate = False
            Cursor = Cursors.Default
            ' Hiding again here clears the overlay when an exception skipped the success path.
            HideLoadingOverlay()
        End Try
    End Sub

End Class
