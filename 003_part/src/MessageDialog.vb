''' <summary>Класс, представляющий форму диалогового окна.</summary>
Partial Friend Class MessageDialog

#Region "Fields"
    ''' <summary>Текст в диалоговом окне.</summary>
    Private ReadOnly messageText As String = String.Empty
    ''' <summary>Отображаемые кнопки и значок.</summary>
    Private ReadOnly shownButtons As AppUtilities.DialogButtons
    ''' <summary>Текст для <see cref="DontAskAgainBox"/>.</summary>
    Private ReadOnly dontAskAgainText As String = String.Empty
    ''' <summary>Значение для <see cref="DontAskAgainBox"/>.</summary>
    Private ReadOnly dontAskAgainValue As Boolean = False
    ''' <summary>Адрес справки, открываемой по F1.</summary>
    Private ReadOnly helpAddress As String = String.Empty
    ''' <summary>Текст для <see cref="HelpLink"/>.</summary>
    Private ReadOnly linkCaption As String = String.Empty
    ''' <summary>Текст ссылки, которую надо открыть.</summary>
    Private ReadOnly linkAddress As String = String.Empty
    Private Const IconHand As Integer = &H10
    Private Const IconQuestion As Integer = &H20
    Private Const IconExclamation As Integer = &H30
    Private Const IconAsterisk As Integer = &H40
    ''' <summary>Тип звука для метода MessageBeep.</summary>
    Private beepType As Integer = 0
    ''' <summary>Содержит True, если пользователь щёлкнул по ссылке.</summary>
    Private linkWasClicked As Boolean = False

    'API

    ''' <summary>Воспроизводит звуковой сигнал.</summary>
    ''' <param name="uType">Тип звука.</param>
    Private Declare Function MessageBeep Lib "user32.dll" (uType As Integer) As Integer
#End Region

#Region "Constructors and destructors"
    ''' <summary>Конструктор.</summary>
    ''' <param name="text">Текст информационного окна.</param>
    ''' <param name="buttons">Отображаемые элементы управления.</param>
    ''' <param name="skipText">Текст для <see cref="DontAskAgainBox"/>.</param>
    ''' <param name="skipValue">Значение для <see cref="DontAskAgainBox"/>.</param>
    ''' <param name="helpHref">Адрес справки, открываемой по F1.</param>
    ''' <param name="linkText">Текст для <see cref="HelpLink"/>.</param>
    ''' <param name="linkHref">Текст ссылки, которую надо открыть.</param>
    Friend Sub New(text As String, buttons As AppUtilities.DialogButtons, skipText As String, skipValue As Boolean, helpHref As String, linkText As String, linkHref As String)
        InitializeComponent()

        ' These fields are ReadOnly, so they can be set only here. They are copied to the controls
        ' in the Load handler, not in the constructor.
        Me.messageText = text
        Me.shownButtons = buttons
        Me.dontAskAgainText = skipText
        Me.dontAskAgainValue = skipValue
        Me.helpAddress = helpHref
        Me.linkCaption = linkText
        Me.linkAddress = linkHref
    End Sub
#End Region

    ''' <summary>
    ''' При загрузке формы настраивает текст, значок и кнопки.
    ''' </summary>
    Private Sub MessageDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppUtilities.ScaleForm(Me, 96.0F)
        Me.CenterToParent()

        ' The buttons are wired with AddHandler rather than Handles clauses. Each handler chooses
        ' its DialogResult from SelectedButtons, so the same three buttons serve every button set.
        AddHandler OkButton.Click, AddressOf OkButton_Click
        AddHandler CancelButton.Click, AddressOf CancelButton_Click
        AddHandler AbortButton.Click, AddressOf AbortButton_Click

        Me.Text = My.Application.Info.Title

        MessageLabel.Text = Me.messageText

        ' The check box is shown only when its caption is non-empty. Length is read directly, so
        ' skipText must not be Nothing.
        Me.DontAskAgainBox.Visible = If(Me.dontAskAgainText.Length = 0, False, True)
        Me.DontAskAgainBox.Text = Me.dontAskAgainText
        Me.DontAskAgainBox.Checked = Me.dontAskAgainValue

        Me.HelpLink.Text = Me.linkCaption
        ' The link is hidden when its caption is empty. It can still be clicked only while
        ' visible, so an empty linkText also means IsLinkClicked stays False.
        Me.HelpLink.Visible = If(Me.linkCaption.Length = 0, False, True)

        Me.HelpLink.LinkColor = ColorTranslator.FromHtml(StringPool.ResolveString("", 62143))
        Me.HelpLink.ActiveLinkColor = Me.HelpLink.LinkColor

        Me.MainLayout.BackColor = System.Drawing.SystemColors.Window
        Me.ButtonLayout.BackColor = System.Drawing.SystemColors.ButtonFace

        ' Without an owner form there is no parent to centre on, so the dialog is centred on the
        ' screen instead.
        If Me.Owner IsNot Nothing Then
            Me.CenterToParent()
        Else
            CenterToScreen()
        End If

        ' Both dimensions use the same 32-pixel base passed through ScaleAndRound, so the icon
        ' stays square at any scale.
        Dim iconSize As New Size(ImageHelpers.ScaleAndRound(32), ImageHelpers.ScaleAndRound(32))

        ' The order of these tests matters because IconExclamation (&H30) is IconHand (&H10) Or
        ' IconQuestion (&H20). For &H30, the And with &H40 gives 0, so the asterisk test fails,
        ' and the And with &H30 gives &H30, so the exclamation icon is chosen. If the question
        ' test came first, &H30 would wrongly show the question icon. When no flag matches, no
        ' image is set and beepType stays 0.
        If (Me.shownButtons And IconAsterisk) = IconAsterisk Then
            beepType = IconAsterisk
            Me.IconPicture.Image = AppUtilities.LoadImage(My.Resources.BinaryResource41, RotateFlipType.RotateNoneFlipNone, iconSize, Nothing, True, 0)
        ElseIf (Me.shownButtons And IconExclamation) = IconExclamation Then
            beepType = IconExclamation
            Me.IconPicture.Image = AppUtilities.LoadImage(My.Resources.BinaryResource42, RotateFlipType.RotateNoneFlipNone, iconSize, Nothing, True, 0)
        ElseIf (Me.shownButtons And IconQuestion) = IconQuestion Then
            beepType = IconQuestion
            Me.IconPicture.Image = AppUtilities.LoadImage(My.Resources.BinaryResource40, RotateFlipType.RotateNoneFlipNone, iconSize, Nothing, True, 0)
        ElseIf (Me.shownButtons And IconHand) = IconHand Then
            beepType = IconHand
            Me.IconPicture.Image = AppUtilities.LoadImage(My.Resources.BinaryResource39, RotateFlipType.RotateNoneFlipNone, iconSize, Nothing, True, 0)
        End If
        ' The icon bits are stripped by SelectedButtons first, so a value such as YesNo combined
        ' with IconQuestion still reaches the YesNo case.
        Select Case Me.SelectedButtons
            Case AppUtilities.DialogButtons.OkCancel
                Me.OkButton.Text = StringCodec.Format("OK")
                Me.CancelButton.Text = StringCodec.Format("Cancel")
                ' The Abort button is taken out of ButtonLayout and hidden, and the last column is
                ' collapsed to zero width. This leaves only two visible button slots.
                Me.AbortButton.Parent = Me
                Me.AbortButton.Visible = False
                Me.ButtonLayout.ColumnStyles(Me.ButtonLayout.ColumnCount - 1).Width = 0
            Case AppUtilities.DialogButtons.YesNo
                Me.OkButton.Text = StringCodec.Format("Yes")
                Me.CancelButton.Text = StringCodec.Format("No")
                Me.AbortButton.Parent = Me
                Me.AbortButton.Visible = False
                Me.ButtonLayout.ColumnStyles(Me.ButtonLayout.ColumnCount - 1).Width = 0
            Case AppUtilities.DialogButtons.YesNoCancel
                Me.OkButton.Text = StringCodec.Format("Yes")
                Me.CancelButton.Text = StringCodec.Format("No")
                Me.AbortButton.Text = StringCodec.Format("Cancel")
            Case Else
                Me.OkButton.Text = StringCodec.Format("OK")
                ' With a single OK button, Cancel is removed and OK is moved into Cancel's cell.
                ' The lone button therefore appears where Cancel would have been, not in the first
                ' slot.
                Dim cell = Me.ButtonLayout.GetCellPosition(Me.CancelButton)
                Me.CancelButton.Parent = Me
                Me.CancelButton.Visible = False
                Me.ButtonLayout.SetCellPosition(Me.OkButton, cell)
                Me.OkButton.Left = Me.CancelButton.Left
                Me.AbortButton.Parent = Me
                Me.AbortButton.Visible = False
                Me.ButtonLayout.ColumnStyles(Me.ButtonLayout.ColumnCount - 1).Width = 0
        End Select
    End Sub

    ''' <summary>Состояние флажка <see cref="DontAskAgainBox"/>.</summary>
    Public ReadOnly Property DontAskAgainChecked As Boolean
        Get
            ' This returns the live check box state. It starts from skipValue and reflects any
            ' change the user makes before closing.
            Return Me.DontAskAgainBox.Checked
        End Get
    End Property

    ''' <summary>При показе окна воспроизводит звуковой сигнал, соответствующий значку.</summary>
    Private Sub MessageDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The beep is played on Shown rather than Load, so the sound comes when the window
        ' appears. It is skipped when no icon flag was recognised.
        If Me.beepType <> 0 Then
            MessageBeep(Me.beepType)
        End If
    End Sub

    ''' <summary>Содержит True, если пользователь щёлкнул по <see cref="HelpLink"/>.</summary>
    Public ReadOnly Property IsLinkClicked As Boolean
        Get
            ' This becomes True on any link click, whether the click opened an address or
            ' confirmed the dialog.
            Return Me.linkWasClicked
        End Get
    End Property

    Private Sub HelpLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles HelpLink.LinkClicked
        ' The flag is set before acting, so it is already True when Confirm closes the form. With
        ' an address, the link opens it and leaves the dialog open. Without one, the link acts
        ' like the OK/Yes button.
        Me.linkWasClicked = True
        If Me.linkAddress.Length <> 0 Then
            AppUtilities.OpenFileOrUrl(Me.linkAddress)
        Else
            Me.Confirm()
        End If
    End Sub

    ''' <summary>Набор кнопок без флагов значка.</summary>
    Private ReadOnly Property SelectedButtons As AppUtilities.DialogButtons
        Get
            ' This clears bits &H10, &H20 and &H40 and keeps every other bit. &H30 needs no
            ' separate mask because it is the union of the first two.
            Return Me.shownButtons And Not IconAsterisk And Not IconExclamation And Not IconQuestion And Not IconHand
        End Get
    End Property

    Private Sub OkButton_Click(sender As Object, e As EventArgs)
        Me.Confirm()
    End Sub

    ''' <summary>
    ''' Confirm is shared by the OK button, Enter and an address-less link. For YesNo and
    ''' YesNoCancel it returns Yes; every other set returns OK.
    ''' </summary>
    Private Sub Confirm()
        Select Case Me.SelectedButtons
            Case AppUtilities.DialogButtons.YesNo, AppUtilities.DialogButtons.YesNoCancel
                Me.DialogResult = DialogResult.Yes
            Case Else
                Me.DialogResult = DialogResult.OK
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' In the YesNo and YesNoCancel layouts this button is labelled "No", so it returns No. In the
    ''' other layouts it returns Cancel.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs)
        Select Case Me.SelectedButtons
            Case AppUtilities.DialogButtons.YesNoCancel
                Me.DialogResult = DialogResult.No
            Case AppUtilities.DialogButtons.YesNo
                Me.DialogResult = DialogResult.No
            Case Else
                Me.DialogResult = DialogResult.Cancel
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Abort button is visible only for YesNoCancel, where it is labelled "Cancel", so that
    ''' path returns Cancel.
    ''' </summary>
    Private Sub AbortButton_Click(sender As Object, e As EventArgs)
        Select Case Me.SelectedButtons
            Case AppUtilities.DialogButtons.YesNo
                Me.DialogResult = DialogResult.No
            Case Else
                Me.DialogResult = DialogResult.Cancel
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' This gives a plain Cancel result for any button set. Escape uses it, so Escape in a YesNo
    ''' dialog returns Cancel, not No.
    ''' </summary>
    Private Sub CancelDialog(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MessageDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close that set no result, such as the title-bar button or Alt+F4, is reported to the
        ' caller as Cancel. A result already chosen by a button is left as it is.
        If Me.DialogResult = DialogResult.None Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' This goes through the same ShowHelp helper as F1, so both open helpAddress.
    ''' </summary>
    Private Sub OpenHelp_Click(sender As Object, e As EventArgs)
        ShowHelp()
    End Sub

    Private Sub ShowHelp()
        AppUtilities.OpenFileOrUrl(helpAddress)
    End Sub

    Private Sub MessageDialog_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Enter always confirms, whichever button has focus, so in a YesNo dialog it returns
            ' Yes.
            Case Keys.Enter
                Me.Confirm()
            Case Keys.Escape
                ' For YesNoCancel, Escape goes through the Abort handler, which returns Cancel.
                ' Every other set goes through CancelDialog, which also returns Cancel.
                If Me.SelectedButtons = AppUtilities.DialogButtons.YesNoCancel Then
                    Me.AbortButton_Click(Me.AbortButton, New EventArgs)
                Else
                    Me.CancelDialog(Me.CancelButton, New EventArgs)
                End If
            Case Keys.F1
                Me.ShowHelp()
        End Select
    End Sub
End Class
