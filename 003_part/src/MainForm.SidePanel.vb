' Runs the main form's side panel: an overlay that locks the welcome table, document tabs and
' ribbon combo, and an HTML page in _wbSidebar that shows data of the active PrintLayout.
' LoadSidebarPage builds the page from a resource template. UpdateSidePanel then fills elements by
' id through SetElementTexts and switches fields by process stage; for the cg_Gruppenkarte stage,
' BuildDetailsHtml writes a row table through DetailsHtml. StoreElementId and UpdateSidePanel
' share _elementIds, one slot per stage, so a remembered element is activated again when its stage
' returns. _isOverlayShown pairs ShowLoadingOverlay with HideLoadingOverlay. Most routines log
' exceptions instead of passing them on.
Imports System.Globalization
Imports System.Text

Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Covers the form with _tlpMessage, showing an image and a title, and disables the three input
    ''' areas beneath it. The image is loaded at 64 by 64 units, each passed through
    ''' ImageHelpers.ScaleAndRound. The flag is set after the Try block, so it is set even when one
    ''' of the steps throws, and HideLoadingOverlay will still re-enable the controls afterwards.
    ''' </summary>
    Private Sub ShowLoadingOverlay(imageData As Byte(), title As String)
        Try
            'Block input of labels and disable navigation
            _tlpMessage.BackColor = RecordHelpers.BrushPalette.PaintTools.OverlayColor

            'Set label image
            _picMessage.Image = AppUtilities.LoadImage(imageData, RotateFlipType.RotateNoneFlipNone, New Size(ImageHelpers.ScaleAndRound(64), ImageHelpers.ScaleAndRound(64)), Nothing, True, 0.0F)

            'Set title text
            _lblMessage.Text = title
            _lblMessage.ForeColor = Color.White

            'Disable label form controls
            _tlpWelcome.Enabled = False
            _tabDocuments.Enabled = False
            _cmbRibbon.Enabled = False

            'Enable and bring to the front
            _tlpMessage.Visible = True
            ' Refresh paints the overlay at once and DoEvents processes the pending window
            ' messages. This lets the overlay appear before the caller continues with its work on
            ' the same thread.
            _tlpMessage.BringToFront()
            _tlpMessage.Refresh()
            My.Application.DoEvents()

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pLockTables", 63414), "")
        End Try

        'Indicate that lock has been activated so the unlock sub will be initialized
        _isOverlayShown = True
    End Sub

    ''' <summary>
    ''' Undoes ShowLoadingOverlay in reverse: controls are enabled first, then the overlay is moved
    ''' back and hidden. Calling it twice, or without a prior show, does nothing because of the flag
    ''' check.
    ''' </summary>
    Private Sub HideLoadingOverlay()
        Try

            'Only proceed if a lock was activated previously
            If _isOverlayShown = False Then Exit Sub

            'Reenable the label form controls
            _tlpWelcome.Enabled = True
            ' _cmbRibbon is re-enabled separately below, together with sending the overlay back,
            ' so all three controls disabled by ShowLoadingOverlay are restored.
            _tabDocuments.Enabled = True

            'Reenable the navigation area, and send overlay to back
            _cmbRibbon.Enabled = True
            _tlpMessage.SendToBack()
            ' hidden too: Mono restacks it against its neighbour in the panel, the inert WebBrowser, whose window lies outside
            ' the panel (X refuses it with BadMatch), so it stays drawn above the page
            _tlpMessage.Visible = False

            'Indicate that lock has been turned off
            _isOverlayShown = False
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pUnlockTables", 60069), "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole sidebar page from the StringResource2 template. Assigning DocumentText
    ''' replaces the loaded page, so any texts and details HTML written into the old page are no
    ''' longer shown until they are written again.
    ''' </summary>
    Private Sub LoadSidebarPage()
        Try
            'Open web page content (in outer html tags)
            Dim html As String = My.Resources.StringResource2

            'Text that depends on the view mode
            Dim modeText As String = String.Empty

            ' Only the Cards mode gets a text; in Table mode, or any other mode, the placeholder
            ' below is replaced with an empty string and simply disappears from the page.
            Select Case _viewMode
                Case ViewMode.Cards
                    ' The VB Replace call below is given Start 1 and Count 1, so only the first
                    ' placeholder occurrence takes the mode text. The String.Replace that follows
                    ' it swaps every occurrence of its own placeholder for StringResource1.
                    modeText = StringPool.ResolveString("", 59178)
            End Select

            'Convert the codes of the web page
            html = ScaleHtmlNumbers(html)

            'Insert the mode text
            html = Replace(html, StringPool.ResolveString("Method=[Module], Tag=14", 63711), modeText, 1, 1)

            'Add numbers instructions
            html = html.Replace(StringPool.ResolveString("Method=[Module], Tag=15", 63185), My.Resources.StringResource1)

            'Add web page to the browser
            _wbSidebar.DocumentText = html
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pHelpReadMissing", 60687), "")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the view mode by name. The lower-cased name is compared with two resolved names,
    ''' and ToggleSidebar is called only when the requested mode is not already active, so repeating
    ''' the current mode has no effect. Unknown names match no case and are ignored. A Nothing name
    ''' throws on ToLower; that exception is caught and logged.
    ''' </summary>
    Public Sub ApplyModeFromName(modeName As String)
        Try
            Select Case modeName.ToLower
                Case StringPool.ResolveString("ParameterData=Table", 60247)
                    If _viewMode = ViewMode.Table Then Exit Sub
                    ToggleSidebar()
                Case StringPool.ResolveString("ParameterData=Cards", 63337)
                    If _viewMode = ViewMode.Cards Then Exit Sub
                    ToggleSidebar()
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pShowInformation", 57523), "")
        End Try
    End Sub

    ''' <summary>
    ''' Remembers an element id for the active document's stage. Slot 0 holds it for
    ''' xx_Form_D_Landscape, slot 1 for xx_Form_D and slot 2 for cg_Gruppenkarte, the same indexes
    ''' UpdateSidePanel reads back. Other stages, or no active document, store nothing, and a later
    ''' call for the same stage overwrites the earlier id.
    ''' </summary>
    Public Sub StoreElementId(elementId As String)
        Try
            Dim document As PrintLayout = ActiveDocument
            If document Is Nothing Then Exit Sub

            Select Case document.Info.ProcessStage
                Case RecordHelpers.Stage.xx_Form_D_Landscape
                    _elementIds(0) = elementId
                Case RecordHelpers.Stage.xx_Form_D
                    _elementIds(1) = elementId
                Case RecordHelpers.Stage.cg_Gruppenkarte
                    _elementIds(2) = elementId
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pSaveHtmlDefault", 61938), "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the loaded sidebar page for the active document in a fixed order. Labels and tooltips
    ''' come first, then stage-dependent visibility, then the id field, then the stage's own fields.
    ''' Last, the element stored for the stage is activated. Stages outside the three handled cases
    ''' get only the texts and the id field.
    ''' </summary>
    Private Sub UpdateSidePanel()
        Try
            'Exit while all documents are being closed
            If _suppressSidePanelUpdate Then Exit Sub

            'Exit if no document is active
            Dim document As PrintLayout = ActiveDocument
            If document Is Nothing Then Exit Sub

            'Set the texts of the first indicator
            Dim firstId As String = StringPool.ResolveString("Tag=label1", 62334)
            ' The tip is empty, and SetElementTexts skips empty values, so this call sets only the
            ' visible text and leaves any existing title attribute of the element unchanged.
            Dim firstText As String = StringCodec.Format(StringPool.ResolveString("name=tip_pGenerateFields_Cards", 61388))
            Dim firstTip As String = String.Empty
            SetElementTexts(firstId, firstText, firstTip)

            'Set the texts of the second indicator
            Dim secondId As String = StringPool.ResolveString("Tag=label2", 63301)
            Dim secondText As String = StringCodec.Format(StringPool.ResolveString("name=colName", 62280))
            Dim secondTip As String = String.Empty
            SetElementTexts(secondId, secondText, secondTip)

            'Define a fixed value for name in fixed controls
            SetElementTexts(StringPool.ResolveString("Key=Custom_", 58006), StringCodec.Format(StringPool.ResolveString("name=Free_Label", 60680)), String.Empty)
            ' These three calls set fixed captions only; their tooltips stay as the page template
            ' defines them.
            SetElementTexts(StringPool.ResolveString("Key=Date_Act", 60826), StringCodec.Format(StringPool.ResolveString("name=mod_Control_Date", 62995)), String.Empty)
            SetElementTexts(StringPool.ResolveString("Key=Workplace_", 61564), StringCodec.Format(StringPool.ResolveString("name=ncl_Label_Arbeitsplatze", 59189)), String.Empty)

            'Define a fixed value for tooltips in primary-foreign-keys, workplace and number
            SetElementTexts(StringPool.ResolveString("Key=ID", 60230), String.Empty, StringCodec.Format(StringPool.ResolveString("tip_LoeschungFremdschluesselId", 58517)))
            SetElementTexts(StringPool.ResolveString("Key=No", 62520), String.Empty, StringCodec.Format(StringPool.ResolveString("tip_Nummer", 57523)))
            SetElementTexts(StringPool.ResolveString("Key=Workplace", 60825), String.Empty, StringCodec.Format(StringPool.ResolveString("tip_Arbeitsplatz", 61116)))
            SetElementTexts(StringPool.ResolveString("Key=Table", 61604), String.Empty, StringCodec.Format(StringPool.ResolveString("_title_system", 62106)))

            'Show the fields of the current stage and retrieve the element id stored for it
            Dim elementId As String = String.Empty
            ' The attributes here match the fields that are filled below. Landscape shows No and
            ' Workplace, xx_Form_D shows only Workplace, and cg_Gruppenkarte shows only the Table
            ' section. Each case also picks the slot that StoreElementId wrote for the same stage.
            Select Case document.Info.ProcessStage
                Case RecordHelpers.Stage.xx_Form_D_Landscape
                    UpdateElementAttribute(StringPool.ResolveString("Key=No", 62520), True)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Workplace", 60825), True)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Table", 61604), False)
                    elementId = _elementIds(0)
                Case RecordHelpers.Stage.xx_Form_D
                    UpdateElementAttribute(StringPool.ResolveString("Key=No", 62520), False)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Workplace", 60825), True)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Table", 61604), False)
                    elementId = _elementIds(1)
                Case RecordHelpers.Stage.cg_Gruppenkarte
                    UpdateElementAttribute(StringPool.ResolveString("Key=No", 62520), False)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Workplace", 60825), False)
                    UpdateElementAttribute(StringPool.ResolveString("Key=Table", 61604), True)
                    elementId = _elementIds(2)
            End Select

            'Update the system fields of the document
            UpdateSystemFields(document)

            'Fill the sections for the current stage
            Select Case document.Info.ProcessStage
                ' A landscape form fills both its number and its workplace, which matches the two
                ' fields made visible for that stage above.
                Case RecordHelpers.Stage.xx_Form_D_Landscape
                    ShowLandscapeFields(document)
                    ShowFormFields(document)
                Case RecordHelpers.Stage.xx_Form_D
                    ShowFormFields(document)
                Case RecordHelpers.Stage.cg_Gruppenkarte
                    ' For this stage, the details table is rebuilt and written into the page's
                    ' data element through the DetailsHtml setter.
                    BuildDetailsHtml(document)
            End Select

            'Activate the element that was stored for this stage
            If elementId <> String.Empty Then
                ' The element may be missing from the current page, for example when the page was
                ' rebuilt without it. In that case nothing is activated and no error is raised.
                Dim element As HtmlElement = _wbSidebar.Document.GetElementById(elementId)
                If Not element Is Nothing Then
                    ' Invokes the member named by the resolved string on the stored element, so
                    ' the choice made for this stage is applied again after the panel is refilled.
                    element.InvokeMember(StringPool.ResolveString("", 57509))
                End If
            End If

        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pGenerateFields1", 58410), "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the details table of a document as rows of caption and value, then hands it to
    ''' DetailsHtml. A Nothing document clears the shown details instead. Header rows carry an empty
    ''' value and open a group, Middle rows continue it, and Last rows close it; rows that stand
    ''' alone use Normal.
    ''' </summary>
    Private Sub BuildDetailsHtml(document As PrintLayout)
        Try
            'Exit if no document is specified
            If document Is Nothing Then

                'Clear the inner-html of the data field
                DetailsHtml = String.Empty
                Exit Sub
            End If

            'Use string builder to create the html context
            Dim html As New StringBuilder()
            With document.Info

                'Html Section 1 - General: Name and description
                AppendRow(html, StringCodec.Format(StringPool.ResolveString("name=colName", 57419)), CStr(IIf(.Comment.Trim = String.Empty, StringCodec.Format(StringPool.ResolveString("tip_No_Comments", 61216)), .Comment)), RowStyle.Normal)

                'Html Section 2 - Position section (with the rotated rectangle for free rotation angles)
                If Not (.Threshold = 0 OrElse .Threshold = 90 OrElse .Threshold = 180 OrElse .Threshold = 270) AndAlso .Offset > 0 AndAlso .Scale > 0 Then

                    'Unrotated rectangle
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_rectangleunrotated", 63630)), String.Empty, RowStyle.Header)
                    ' FormatLength is given the same Polarity and _culture for each length in this
                    ' table, so the shown units and number format stay consistent across rows.
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectangleunrotatedX", 58178)), AppUtilities.FormatLength(.Width, .Polarity, _culture, True), RowStyle.Middle)
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectangleunrotatedY", 61515)), AppUtilities.FormatLength(.Height, .Polarity, _culture, True), RowStyle.Last)

                    'Rotation angle
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectanglerotation", 57364)), .Threshold & StringPool.ResolveString("ParameterData=Grad", 60108), RowStyle.Normal)

                    'Rotated rectangle
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_rectanglerotated", 59038)), String.Empty, RowStyle.Header)
                    ' In this branch, Offset and Scale are shown as the X and Y of the rotated
                    ' rectangle, while Width and Height above describe the rectangle before
                    ' rotation.
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectanglerotatedX", 58178)), AppUtilities.FormatLength(.Offset, .Polarity, _culture, True), RowStyle.Middle)
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectanglerotatedY", 61515)), AppUtilities.FormatLength(.Scale, .Polarity, _culture, True), RowStyle.Last)
                Else
                    ' The same Width and Height rows as above are shown under a single header,
                    ' followed by the angle as a standalone row.
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_rectangle", 59368)), String.Empty, RowStyle.Header)
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectangleunrotatedX", 58178)), AppUtilities.FormatLength(.Width, .Polarity, _culture, True), RowStyle.Middle)
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectangleunrotatedY", 61515)), AppUtilities.FormatLength(.Height, .Polarity, _culture, True), RowStyle.Last)

                    'Rotation angle
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("tip_rectanglerotation", 57364)), .Threshold & StringPool.ResolveString("ParameterData=Grad", 60108), RowStyle.Normal)
                End If

                'Html Section 3 - Type and remark
                AppendRow(html, StringCodec.Format(StringPool.ResolveString("_ty__data", 63082)), RecordHelpers.FormatCode(.ResultCode, Math.Abs(CInt(.IsLocked))), RowStyle.Normal)
                ' The type row just above passes IsLocked as Math.Abs(CInt(.IsLocked)). In VB,
                ' CInt(True) is -1, so a locked item gives 1 to FormatCode and an unlocked item
                ' gives 0.
                AppendRow(html, StringCodec.Format(StringPool.ResolveString("_size__data", 63734)), .Remark, RowStyle.Normal)

                'Html Section 4 - Text format
                If .SecondaryLayout = RecordHelpers.Layout.Custom Then

                    'Custom format with sample text
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_textformat_selectedfixed", 58970)), String.Empty, RowStyle.Header)
                    ' With a Custom layout, the header carries no value and the NoteLine sample
                    ' closes the group. Any other layout is shown as one Normal row holding the
                    ' formatted layout name.
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_sample__data", 58458)), .NoteLine, RowStyle.Last)
                Else

                    'Default option value
                    AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_textformat_selectedfixed", 58970)), RecordHelpers.FormatLayout(.SecondaryLayout), RowStyle.Normal)
                End If
                ' FooterLine is written for every layout, after the text format rows.
                AppendRow(html, StringCodec.Format(StringPool.ResolveString("_fillpattern__data", 57598)), .FooterLine, RowStyle.Normal)

                'Check current selection and display values
                AppendRow(html, StringCodec.Format(StringPool.ResolveString("name=zoneValues", 58536)), String.Empty, RowStyle.Header)
                ' The rows under the values header depend on ResultCode. Codes that match no case
                ' leave that header with no rows under it.
                Select Case .ResultCode

                    'Elements without further data
                    Case RecordHelpers.Code.none, RecordHelpers.Code.rectangle, RecordHelpers.Code.line, RecordHelpers.Code.plotter_frames_digit, RecordHelpers.Code.plotter_frames_letter, RecordHelpers.Code.rotationAreaCode, RecordHelpers.Code.rotationTime
                        ' isLast True makes the sign row close the group, because these codes add
                        ' nothing after the common rows.
                        AppendCommonRows(document, html, True)

                    Case RecordHelpers.Code.datamatrix_Columns
                        ' isLast False keeps the sign row as Middle, so the code-specific row that
                        ' follows can close the group as Last.
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("__title_function_Fill", 59185)), RecordHelpers.FormatMark(.Marking), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_pattern__data", 62512)), RecordHelpers.FormatOrientation(.PageOrientation, .ResultCode), RowStyle.Last)

                    Case RecordHelpers.Code.qr_Pattern
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_patternsize__data", 60665)), RecordHelpers.FormatOption(.Preset), RowStyle.Last)

                    Case RecordHelpers.Code.text_Formats_DigitZero, RecordHelpers.Code.text_Formats_TimeString
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_pattern__data", 62512)), RecordHelpers.FormatOrientation(.PageOrientation, .ResultCode), RowStyle.Last)

                    Case RecordHelpers.Code.text_Card_locate, RecordHelpers.Code.text_Card_number
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("__title_function_Fill", 59185)), RecordHelpers.FormatMark(.Marking), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_pattern__data", 62512)), RecordHelpers.FormatOrientation(.PageOrientation, .ResultCode), RowStyle.Last)

                    Case RecordHelpers.Code.text_Cards_nr_anz
                        ' This code and several below skip the class and sign rows and show only
                        ' their own values, still ending with a Last row.
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_font", 59431)), RecordHelpers.FormatRank(.Priority), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_size__data", 61763)), RecordHelpers.FormatIndex(.ItemIndex), RowStyle.Last)

                    Case RecordHelpers.Code.text_accept_date
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_font", 59431)), RecordHelpers.FormatStatus(.ItemStatus), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_size__data", 61763)), RecordHelpers.FormatVariant(.Variety), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_color___data", 58072)), RecordHelpers.FormatZone(.Section), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_charspacing", 58351)), RecordHelpers.FormatSwitch(.SwitchMode), RowStyle.Last)

                    Case RecordHelpers.Code.label_cross_NotLabeled, RecordHelpers.Code.label_cross_Labeled
                        ' Only a closing row with an empty value is written for both cross label
                        ' codes.
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_locate_c_d", 60318)), String.Empty, RowStyle.Last)

                    Case RecordHelpers.Code.text_password_pattern_lower_unicode
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_pattern__data", 62512)), RecordHelpers.FormatChoice(.Selection), RowStyle.Last)

                    Case RecordHelpers.Code.text_labelcount
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_font", 59431)), RecordHelpers.FormatChannel(.Route), RowStyle.Last)

                    Case RecordHelpers.Code.text_UniqueLabelCount
                        AppendCommonRows(document, html, False)
                        ' A bordered item shows the resolved text as its value; one without a
                        ' border shows the formatted hidden tip instead.
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_quadratic_data", 58491)), CStr(IIf(.HasBorder = True, StringPool.ResolveString("", 58321), StringCodec.Format(StringPool.ResolveString("tipHtmlHidden", 62661)))), RowStyle.Last)

                    Case RecordHelpers.Code.text_objectID
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_font", 59431)), RecordHelpers.FormatSource(.Origin), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_title_font", 59431)), RecordHelpers.FormatBand(.BandLevel), RowStyle.Last)

                    Case RecordHelpers.Code.text_term
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_size__data", 61763)), RecordHelpers.FormatVariant(.Variety), RowStyle.Middle)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_quadratic_data", 58491)), CStr(IIf(.HasBorder = True, StringPool.ResolveString("", 58321), StringCodec.Format(StringPool.ResolveString("tipHtmlHidden", 62661)))), RowStyle.Last)

                    Case RecordHelpers.Code.data_workplacing
                        AppendCommonRows(document, html, False)
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_pattern__data", 62512)), RecordHelpers.FormatSetting(.Preference), RowStyle.Last)

                    Case RecordHelpers.Code.text_UniqueLabel
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_size__data", 61763)), RecordHelpers.FormatRegion(.District), RowStyle.Middle)
                        ' Count is turned into a string with CStr, so it follows the current
                        ' culture's number format.
                        AppendRow(html, StringCodec.Format(StringPool.ResolveString("_invergence_data", 58072)), CStr(.Count), RowStyle.Last)

                End Select

            End With
            ' One more resolved fragment is appended after all rows, and the complete result is
            ' then written out through DetailsHtml.
            html.Append(StringPool.ResolveString("ParameterData=Div_", 62131))

            'Insert html answer into webpage
            DetailsHtml = html.ToString()


        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("Method=pGenerateFields2", 61482), "")
        End Try
    End Sub

    ''' <summary>
    ''' The html of the side panel's data field: kept, and written into the page's field that is to receive it
    ''' </summary>
    Friend Property DetailsHtml As String
        Get
            ' Returns the last assigned HTML even when the page currently has no element to show
            ' it in.
            Return _detailsHtml
        End Get
        Set(value As String)
            ' The value is stored before the element lookup, so it is kept even when the page has
            ' no DATA element yet.
            _detailsHtml = value

            'Select the html field that is to receive the data
            Dim dataElement As HtmlElement = _wbSidebar.Document.GetElementById(StringPool.ResolveString("Tag=DATA", 61520))
            If dataElement Is Nothing Then Exit Property
            ' The value is inserted as markup, not text; AppendRow has already HTML-encoded every
            ' caption and value inside it.
            dataElement.InnerHtml = value
        End Set
    End Property
    ''' <summary>
    ''' Starts empty, so the getter never returns Nothing before the first assignment.
    ''' </summary>
    Private _detailsHtml As String = String.Empty

    ''' <summary>
    ''' Each member's name, lower-cased, becomes the class attribute of a table row in AppendRow, so
    ''' renaming a member changes the class written into the page.
    ''' </summary>
    Private Enum RowStyle
        Normal
        Header
        Middle
        Last
    End Enum

    ''' <summary>
    ''' Sets the text and the tooltip of an element of the side panel
    ''' </summary>
    Private Sub SetElementTexts(elementId As String, text As String, tip As String)
        ' An empty text or tip leaves the element's current value in place, so this routine can
        ' set values but can never clear them. A missing element is skipped silently.
        Try
            Dim element As HtmlElement = _wbSidebar.Document.GetElementById(elementId)
            If element Is Nothing Then Exit Sub

            If text <> String.Empty Then element.InnerText = text
            If tip <> String.Empty Then element.SetAttribute("title", tip)
        Catch ex As Exception
            AppUtilities.LogException(ex, "SetElementTexts", "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the header value that every stage has: the document's id
    ''' </summary>
    Private Sub UpdateSystemFields(document As PrintLayout)
        ' Has no Nothing check of its own; its only caller here, UpdateSidePanel, exits earlier
        ' when no document is active.
        SetElementTexts(StringPool.ResolveString("Key=ID", 60230), document.Info.Guid, String.Empty)
    End Sub

    ''' <summary>
    ''' Shows the field that only a landscape form has: its number
    ''' </summary>
    Private Sub ShowLandscapeFields(document As PrintLayout)
        ' The number is turned into a string with CStr; if that string is empty, SetElementTexts
        ' leaves the field's previous text in place.
        SetElementTexts(StringPool.ResolveString("Key=No", 62520), CStr(document.Info.ReferenceNumber), String.Empty)
    End Sub

    ''' <summary>
    ''' Shows the field of a form: its workplace
    ''' </summary>
    Private Sub ShowFormFields(document As PrintLayout)
        ' An empty Caption leaves the workplace field's previous text in place, because
        ' SetElementTexts skips empty values.
        SetElementTexts(StringPool.ResolveString("Key=Workplace", 60825), document.Info.Caption, String.Empty)
    End Sub

    ''' <summary>
    ''' Appends a row of a caption and its value to the html of the side panel
    ''' </summary>
    Private Sub AppendRow(html As StringBuilder, caption As String, value As String, style As RowStyle)
        ' For example, style Middle with caption "A&B" and value "5" gives <tr
        ' class="middle"><td>A&amp;B</td><td>5</td></tr>. Only the row markup is written here;
        ' nothing in this file opens a surrounding table.
        html.Append("<tr class=""" & style.ToString().ToLowerInvariant() & """><td>")
        html.Append(Net.WebUtility.HtmlEncode(caption))
        html.Append("</td><td>")
        html.Append(Net.WebUtility.HtmlEncode(value))
        html.Append("</td></tr>")
    End Sub

    ''' <summary>
    ''' Appends the rows that every element has: its class and its sign
    ''' </summary>
    Private Sub AppendCommonRows(document As PrintLayout, html As StringBuilder, isLast As Boolean)
        ' Writes the class row, which is always Middle, then the sign row. isLast decides whether
        ' the sign row closes the group or leaves it open for a row the caller appends next.
        With document.Info
            AppendRow(html, StringCodec.Format("Class"), RecordHelpers.FormatClassification(.ItemClass), RowStyle.Middle)
            AppendRow(html, StringCodec.Format("Sign"), RecordHelpers.FormatSign(.SignState), If(isLast, RowStyle.Last, RowStyle.Middle))
        End With
    End Sub

End Class
