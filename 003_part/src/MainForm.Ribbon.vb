' Builds the ribbon's single tab with its groups and controls from a table of integer ids,
' registers icon bitmaps under matching ids, fills popup menus as they open, and routes clicks to
' form actions. The integer ids tie the methods together: BuildRibbon gives each control an id,
' LoadIcons keys images by the same ids, OnInitCommandsPopup picks a popup by its BarID (the popup
' control's id plus one), and OnCommandExecute dispatches on the clicked control's id. Some menu
' item ids are computed, with recent-file items at 31204 plus a registry slot and language items
' at 34202 plus a language id, so the builders and handlers must use the same offsets. The event
' handlers and loaders catch exceptions and log them instead of letting them escape.
Imports System.IO
Imports AxXtremeCommandBars
Imports XtremeCommandBars

Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts a tab with an empty caption at the given position and tags it with the id.
    ''' </summary>
    Private Function CreateTab(id As Integer, pos As Integer) As RibbonTab
        Dim newTab As RibbonTab = _ribbonBar.InsertTab(pos, String.Empty)
        newTab.Id = id

        Return newTab
    End Function

    ''' <summary>
    ''' Every group gets the same resolved caption; the caller assigns the group id afterwards.
    ''' Centering and grouping are switched on so the group's controls are laid out together and
    ''' centred.
    ''' </summary>
    Private Function CreateGroup(tab As RibbonTab, pos As Integer) As RibbonGroup
        Dim newGroup As RibbonGroup = tab.Groups.AddGroup(StringPool.ResolveString("group_view", 60275), pos)
        newGroup.Visible = True
        newGroup.ControlsCentering = True
        newGroup.ControlsGrouping = True
        Return newGroup
    End Function

    ''' <summary>
    ''' Builds the tab, the groups and the controls of the ribbon
    ''' </summary>
    Private Sub BuildRibbon()
        ' Each inner array lists a group id first and then the ids of that group's controls. For
        ' example, the second row makes group 32000 holding controls 32200, 32201, 32202 and
        ' 32203.
        Dim groups As Integer()() = {
            New Integer() {31000, 31100, 31200, 31400},
            New Integer() {32000, 32200, 32201, 32202, 32203},
            New Integer() {33000, 33100, 33101, 33102, 33103, 33104, 33105},
            New Integer() {34000, 34100, 34200, 34300, 34400, 34500, 34600},
            New Integer() {35000, 35100}}
        ' All five groups go on this one tab at position 0.
        Dim tab As RibbonTab = CreateTab(30000, 0)

        For groupIndex As Integer = 0 To groups.Length - 1
            Dim group As RibbonGroup = CreateGroup(tab, groupIndex)
            ' Element 0 is the group id, so the inner loop below starts at index 1.
            group.Id = groups(groupIndex)(0)

            For index As Integer = 1 To groups(groupIndex).Length - 1
                Dim id As Integer = groups(groupIndex)(index)
                ' Every id becomes a plain button unless the Select below names it: 31200 and
                ' 34200 become popups, 33104 a label and 33105 a custom control.
                Dim type As XTPControlType = XTPControlType.xtpControlButton
                Select Case id
                    Case 31200, 34200
                        type = XTPControlType.xtpControlPopup
                    Case 33104
                        type = XTPControlType.xtpControlLabel
                    Case 33105
                        type = XTPControlType.xtpControlCustom
                End Select

                Dim control As CommandBarControl = group.Controls.Add(type, id, String.Empty)
                Select Case id
                    ' These ids get the large layout with the caption below the icon, 33100 to
                    ' 33103 show only an icon, and all other ids show icon and caption side by
                    ' side.
                    Case 31100, 31200, 31400, 32200, 34100, 34200, 34300, 35100
                        control.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow
                    Case 33100 To 33103
                        control.Style = XTPButtonStyle.xtpButtonIcon
                    Case Else
                        control.Style = XTPButtonStyle.xtpButtonIconAndCaption
                End Select

                If type = XTPControlType.xtpControlPopup Then
                    Dim popupBar As CommandBar = CType(control, CommandBarPopup).CommandBar
                    ' OnInitCommandsPopup recognises a popup by this BarID, so 31200 yields 31201
                    ' (filled by PopulateFileMenu) and 34200 yields 34201 (checked by
                    ' UpdateCheckedItems). Changing either side alone stops the popup from being
                    ' filled.
                    popupBar.BarID = id + 1
                    If id = 34200 Then
                        ' Only languages whose id is at least English get an entry. Each button id
                        ' is 34202 plus the language id, so a language with id 3 becomes control
                        ' 34205, and OnCommandExecute subtracts 34202 to get it back.
                        For Each language As KeyValuePair(Of String, LocalizationStore.LanguageInfo) In LocalizationStore.Languages
                            If language.Value.Id >= LocalizationStore.LanguageId.English Then
                                popupBar.Controls.Add(XTPControlType.xtpControlButton, 34202 + CInt(language.Value.Id), language.Value.Key)
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Registers one bitmap per id so that controls and menu items with the same id show that
    ''' image. For example, 500000 is the IconId given to recent-file items, and 31202, 31203, 31300
    ''' and 31301 are the file menu's fixed items.
    ''' </summary>
    Private Sub LoadIcons(icons As ImageManagerIcons)
        Try
            With icons
                ' Clears the icon set first so that a repeated call starts from an empty set.
                .RemoveAll()
                ' The three sizes are scaled through ImageHelpers.ScaleAndRound, so the bitmaps
                ' follow the display scaling instead of staying at fixed pixel counts.
                Dim IconSize32 As Size = New Size(ImageHelpers.ScaleAndRound(IconSizeLarge), ImageHelpers.ScaleAndRound(IconSizeLarge))
                Dim IconSize16 As Size = New Size(ImageHelpers.ScaleAndRound(IconSizeSmall), ImageHelpers.ScaleAndRound(IconSizeSmall))
                Dim IconSize17 As Size = New Size(ImageHelpers.ScaleAndRound(17), ImageHelpers.ScaleAndRound(17))

                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource11, IconSize32), 31200, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource08, IconSize32), 31400, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource25, IconSize32), 32200, XTPImageState.xtpImageNormal, True)
                ' The same resource is registered again at the small size under 32201, next to its
                ' large form under 32200.
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource25, IconSize16), 32201, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource35, IconSize16), 32202, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource34, IconSize16), 32203, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource17, IconSize32), 33000, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource19, IconSize16), 33100, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource18, IconSize16), 33101, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource21, IconSize16), 33102, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource20, IconSize16), 33103, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource40, IconSize32), 34000, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource12, IconSize32), 34100, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource14, IconSize32), 34200, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource46, IconSize32), 34300, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource38, IconSize16), 34400, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource13, IconSize16), 34500, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource02, IconSize16), 34600, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource16, IconSize32), 35100, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource07, IconSize16), 500000, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource01, IconSize16), 31203, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource11, IconSize16), 31202, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource48, IconSize16), 31300, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource49, IconSize16), 31301, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource15, IconSize17), 60005, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource51, IconSize17), 60011, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource52, IconSize17), 60012, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource50, IconSize17), 60013, XTPImageState.xtpImageNormal, True)
                ' Ids 60111 to 60113 reuse the images of 60011 to 60013 but tinted with the Slate
                ' palette's text colour.
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource51, IconSize17, RecordHelpers.BrushPalette.Slate.TextColor), 60111, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource52, IconSize17, RecordHelpers.BrushPalette.Slate.TextColor), 60112, XTPImageState.xtpImageNormal, True)
                .AddBitmap(ToPictureHandle(My.Resources.BinaryResource50, IconSize17, RecordHelpers.BrushPalette.Slate.TextColor), 60113, XTPImageState.xtpImageNormal, True)

            End With
        Catch objException As Exception
            ' If any bitmap fails, the ones after it are not added, because all of them share this
            ' single handler.
            AppUtilities.LogException(objException, StringPool.ResolveString("", 62170), "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the image bytes at the requested size, optionally tinted, and turns the result into a
    ''' COM picture handle that AddBitmap can take. If the conversion yields Nothing, no Return runs
    ''' and the function gives Integer's default of 0.
    ''' </summary>
    Private Function ToPictureHandle(icoData() As Byte, size As Size, Optional color As Color = Nothing) As Integer
        ' The Using disposes the loaded image once the handle has been taken from the converted
        ' picture.
        Using icon As Image = AppUtilities.LoadImage(icoData, RotateFlipType.RotateNoneFlipNone, size, color, True, 0.0F)

            Dim picture As stdole.StdPicture = CType(AppUtilities.AxPictureHelper.ToPictureDisp(icon), stdole.StdPicture)
            If Not picture Is Nothing Then Return picture.Handle

        End Using
    End Function

    Private Sub OnInitCommandsPopup(ByVal sender As Object, ByVal commandBarEvent As _DCommandBarsEvents_InitCommandsPopupEvent) Handles _cmbRibbon.InitCommandsPopup
        Try
            ' The BarID values here are the popup control ids from BuildRibbon plus one.
            Select Case commandBarEvent.commandBar.BarID
                Case 31201
                    ' The file menu is rebuilt on every open, so it always reflects the current
                    ' registry entries and open tabs.
                    PopulateFileMenu(commandBarEvent.commandBar)
                Case 34201
                    UpdateCheckedItems(commandBarEvent.commandBar)
            End Select

        Catch objException As Exception
            AppUtilities.LogException(objException, StringPool.ResolveString("CommandBars_InitCommandsPopup", 59685), "")
        End Try
    End Sub

    ''' <summary>
    ''' Ticks the entry for the current language. The cast to CommandBarButton holds because
    ''' BuildRibbon adds only buttons to this popup.
    ''' </summary>
    Private Sub UpdateCheckedItems(cbar As CommandBar)
        Try
            For Each cmd As CommandBarButton In cbar.Controls
                ' Entry 34205 is checked only when CurrentLanguage equals 3.
                cmd.Checked = cmd.Id - 34202 = LocalizationStore.CurrentLanguage
            Next
        Catch objException As Exception
            AppUtilities.LogException(objException, StringPool.ResolveString("PopulateMeasurementOptions", 57701), "")
        End Try
    End Sub

    Private Sub PopulateFileMenu(cbar As CommandBar)
        Dim menuFontStyle As FontStyle
        Try
            ' Removes the previous entries so that the items below are not added twice when the
            ' menu is opened again.
            cbar.Controls.DeleteAll()
            ' This first entry (31202) opens files through OpenFiles, the same action as ribbon
            ' button 31100.
            Dim menuItem As CommandBarControl = cbar.Controls.Add(XTPControlType.xtpControlButton, 31202, StringCodec.Format(StringPool.ResolveString("tab_RecentFiles", 62294)))
            menuItem.Style = XTPButtonStyle.xtpButtonIconAndCaption
            menuItem.Flags = XTPControlFlags.xtpFlagControlStretched
            menuItem.TooltipText = String.Empty
            Dim showExtensions = AppUtilities.AreFileExtensionsShown()
            Dim listedPaths As New List(Of String)
            Dim maxTextWidth = ImageHelpers.ScaleAndRound(400)
            ' Copies the ribbon font's style flags so that EllipsizeText measures captions with
            ' the same font the menu draws them in.
            With _cmbRibbon.Options.Font
                If .Italic Then
                    menuFontStyle = menuFontStyle Or FontStyle.Italic
                End If

                If .Bold Then
                    menuFontStyle = menuFontStyle Or FontStyle.Bold
                End If

                If .Strikethrough Then
                    menuFontStyle = menuFontStyle Or FontStyle.Strikeout
                End If

                If .Underline Then
                    menuFontStyle = menuFontStyle Or FontStyle.Underline
                End If
            End With


            Using menuFont As Font = New Font(
                    _cmbRibbon.Options.Font.Name,
                    Convert.ToSingle(_cmbRibbon.Options.Font.Size),
                    menuFontStyle)
                ' Checks up to 16 registry slots, each named by the resolved prefix followed by
                ' the slot number 0 to 15.
                For ix = 0 To 15
                    Dim path As String = CStr(AppUtilities.ReadRegistryValue(StringPool.ResolveString("", 58996) & ix, String.Empty))
                    ' Skips paths whose file no longer exists, and skips a path already listed
                    ' from an earlier slot.
                    If File.Exists(path) AndAlso Not listedPaths.Contains(path) Then
                        listedPaths.Add(path)
                        Dim displayPath As String = String.Empty
                        Dim cropText As String

                        If Not showExtensions Then
                            Dim fi = New FileInfo(path)
                            ' Cuts the extension off the full path: for "C:\a\b.txt", length 10
                            ' minus the length 4 of ".txt" leaves "C:\a\b".
                            displayPath = fi.FullName.Substring(0, (fi.FullName.Length) - fi.Extension.Length)

                        Else
                            displayPath = path
                        End If


                        ' Shortens the text to fit within the scaled width of 400, using the menu
                        ' font built above.
                        cropText = AppUtilities.EllipsizeText(displayPath, maxTextWidth, menuFont, False)

                        ' Len gives a nonzero count for any non-empty path, which Visual Basic
                        ' treats as True.
                        If Len(displayPath) Then
                            ' Slot ix becomes id 31204 + ix, from 31204 to 31219, which
                            ' OnCommandExecute handles by opening Parameter. Ampersands are
                            ' doubled so that they show as text instead of marking a keyboard
                            ' shortcut.
                            menuItem = cbar.Controls.Add(XTPControlType.xtpControlButton, 31204 + ix, Replace(cropText, StringPool.ResolveString("&", 58028), StringPool.ResolveString("&&", 63474)))
                            ' Just after the first path is added the count is 1, so only that item
                            ' starts a separator group.
                            menuItem.BeginGroup = listedPaths.Count = 1
                            menuItem.Parameter = path
                            menuItem.Style = XTPButtonStyle.xtpButtonIconAndCaption
                            menuItem.Flags = XTPControlFlags.xtpFlagWrapRow Or XTPControlFlags.xtpFlagControlStretched
                            menuItem.IconId = 500000
                            ' The full path shows as a tooltip only when the caption had to be
                            ' shortened.
                            If cropText <> displayPath Then
                                menuItem.TooltipText = displayPath
                            Else
                                menuItem.TooltipText = String.Empty
                            End If

                        End If

                    End If
                Next
                ' The 31203 entry, which runs ResetRecentList, appears only when at least one
                ' recent file was listed.
                If listedPaths.Count Then
                    menuItem = cbar.Controls.Add(XTPControlType.xtpControlButton, 31203,
                                              StringCodec.Format(StringPool.ResolveString("tab_show_sidebar", 60621)))
                    menuItem.Style = XTPButtonStyle.xtpButtonIconAndCaption
                    menuItem.Flags = XTPControlFlags.xtpFlagWrapRow Or XTPControlFlags.xtpFlagControlStretched
                    menuItem.TooltipText = String.Empty
                End If


                If _tabDocuments.TabPages.Count Then
                    Dim selTab = Me._tabDocuments.SelectedTab

                    If selTab IsNot Nothing Then
                        ' Caption for the selected tab: its Tag shortened to the same width and
                        ' wrapped in the resolved bracket strings.
                        Dim tabCaption = StringPool.ResolveString("[", 61355) & AppUtilities.EllipsizeText(CStr(selTab.Tag), maxTextWidth, menuFont, False) & StringPool.ResolveString("]", 61355)
                        ' Id 31300 makes OnCommandExecute call CloseTabs(True).
                        menuItem = cbar.Controls.Add(XTPControlType.xtpControlButton, 31300, StringCodec.Format(StringPool.ResolveString("menu_export_image", 58199), tabCaption))
                        menuItem.Style = XTPButtonStyle.xtpButtonIconAndCaption
                        menuItem.Flags = XTPControlFlags.xtpFlagWrapRow Or XTPControlFlags.xtpFlagControlStretched
                        menuItem.TooltipText = String.Empty
                        menuItem.BeginGroup = True
                    End If
                    ' Entry 31301, which makes OnCommandExecute call CloseTabs(False), is offered
                    ' only when more than one tab is open.
                    If _tabDocuments.TabPages.Count > 1 Then
                        menuItem = cbar.Controls.Add(XTPControlType.xtpControlButton, 31301,
                                                  StringCodec.Format(StringPool.ResolveString("menu_export_images", 60221)))
                        menuItem.Style = XTPButtonStyle.xtpButtonIconAndCaption
                        menuItem.Flags = XTPControlFlags.xtpFlagWrapRow Or XTPControlFlags.xtpFlagControlStretched
                        menuItem.TooltipText = String.Empty
                    End If
                End If
            End Using
        Catch objException As Exception
            AppUtilities.LogException(objException, StringPool.ResolveString("PopulatePrint", 61968), "")
        End Try
    End Sub

    Private Sub OnCommandExecute(ByVal sender As Object, ByVal commandBarEvent As _DCommandBarsEvents_ExecuteEvent) Handles _cmbRibbon.Execute
        Try
            ' Dispatches on the clicked control's id. Ids not listed here do nothing.
            Select Case commandBarEvent.control.Id
                Case 31202, 31100
                    OpenFiles()
                ' Recent-file items pass the path that PopulateFileMenu stored in Parameter.
                Case 31204 To 31220
                    OpenDocument(commandBarEvent.control.Parameter)
                Case 31203
                    ResetRecentList()
                Case 31300
                    CloseTabs(True)
                Case 31301
                    CloseTabs(False)
                Case 31400
                    ShowExportDialog()
                Case 32200
                    ExecutePrintJob(True)
                Case 32201
                    ExecutePrintJob(False)
                Case 32203
                    EditPrinterSettings(True)
                Case 32202
                    EditPrinterSettings(False)
                Case 33100
                    NavigatePage(NavigationAction.FirstPage, 0)
                Case 33101
                    NavigatePage(NavigationAction.PreviousPage, 0)
                Case 33102
                    NavigatePage(NavigationAction.NextPage, 0)
                Case 33103
                    NavigatePage(NavigationAction.LastPage, 0)
                ' Reverses the language id mapping from BuildRibbon: 34205 minus 34202 gives
                ' language id 3.
                Case 34202 To 34228
                    SetLanguage(CType(commandBarEvent.control.Id - 34202, LocalizationStore.LanguageId))
                Case 35100
                    OpenInCompanionProgram()
                Case 34100
                    ' Each of these help entries hands an AppUtilities text value straight to
                    ' Process.Start.
                    Process.Start(AppUtilities.ContactText)
                Case 34400
                    Process.Start(AppUtilities.SystemInfoText)
                Case 34500
                    Process.Start(AppUtilities.CopyrightText)
                Case 34300
                    CheckForUpdates(False)
                Case 34600
                    ShowAboutDialog()

            End Select

        Catch objException As Exception
            AppUtilities.LogException(objException, StringPool.ResolveString("CommandBars_Execute", 60674), "")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the hidden data folder, then deletes the recent-file records in the app data folder
    ''' whose last write is more than 180 units old. The unit is the DateDiff interval given by the
    ''' resolved string. The first exception stops all remaining deletions and is logged.
    ''' </summary>
    Private Sub CleanOldFiles()
        Try
            Dim aryFiles() = Directory.GetFiles(AppUtilities.HiddenDataFolder)
            For Each xFile In aryFiles
                File.Delete(xFile)
            Next

            Dim aryRecentFiles() = Directory.GetFiles(AppUtilities.AppDataFolder, StringPool.ResolveString("*.lbrcf", 57859))
            For Each xFile In aryRecentFiles
                Dim fi = New FileInfo(xFile)
                If DateDiff(StringPool.ResolveString("", 63376), fi.LastWriteTime, Now) > 180 Then 'suppose 180 days
                    File.Delete(xFile)
                End If
            Next
        Catch objException As Exception
            AppUtilities.LogException(objException, StringPool.ResolveString("ClearRecentTempFiles", 61469), "")
        End Try
    End Sub

End Class
