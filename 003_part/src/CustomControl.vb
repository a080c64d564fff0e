''' <summary>
''' Implements a control that displays a textbox that raises the DelayedTextChanged
''' event only after a certain period of time after the user stops editing
''' the control.
''' </summary>
''' <remarks>This control it typically used to control live searches as the
''' user types without bogging down the search operation.</remarks>
Friend Class DelayedTextBox
    Inherits TextBox

    Private Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongW" (hWnd As IntPtr,
        nIndex As Integer) As Integer

    Private Declare Function SetWindowLong Lib "user32.dll" Alias "SetWindowLongW" (hWnd As IntPtr, nIndex As Integer,
        dwNewLong As Integer) As Integer

    Private Const GWL_STYLE As Integer = -16

    Private Const ES_NUMBER As Integer = &H2000

    ''' <summary>
    ''' Waits the number of milliseconds after the user stops typing.
    ''' </summary>
    Private WithEvents m_tmrCommitChange As New Timer() With {
.Enabled = False, .Interval = 500}

    ''' <summary>
    ''' Indicates whether the text in the textbox is currently being programatically
    ''' set in code.
    ''' </summary>
    ''' <remarks>This flag ensures that the DelayedTextChanged event is not raised when the
    ''' user is not actually typing.</remarks>
    Private m_bIsSettingText As Boolean = False

    Protected Overrides Sub OnHandleCreated(e As EventArgs)

        'accept digits only
        Try

            Dim style As Integer
            style = GetWindowLong(Handle, GWL_STYLE)
            SetWindowLong(Handle, GWL_STYLE, style Or ES_NUMBER)

        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        Finally

            MyBase.OnHandleCreated(e)
        End Try
    End Sub

    ''' <summary>
    ''' Gets or sets the text used in the textbox.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This property is overridden to set a flag to indicate if
    ''' the text is being set programatically.</remarks>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            Me.m_bIsSettingText = True
            MyBase.Text = value
            m_bIsSettingText = False
        End Set
    End Property

    ''' <summary>
    ''' Event raised when the text is typed or changed
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>This event handler will start the timer that will raise the DelayedTextChanged event.
    ''' If the user types another letter before the timer runs out, the timer is restarted. This effectively
    ''' circumvents the TextChanged event until the user stops typing.</remarks>
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        Try

            If (Me.m_bIsSettingText = True) Then Exit Try
            Me.m_tmrCommitChange.Stop()
            Me.m_tmrCommitChange.Start()
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        Finally
            MyBase.OnTextChanged(e)
        End Try
    End Sub

    ''' <summary>
    ''' Event handler for keyboard presses on the textbox
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>This even handler is primarily used to handle the 'Tab' key
    ''' which can be used to select items in the autocomplete list.</remarks>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        Try

            Select Case e.KeyCode
                Case Keys.Escape, Keys.Enter, Keys.Tab
                    e.Handled = True
                    e.SuppressKeyPress = True
                Case Else
                    MyBase.OnKeyDown(e)
            End Select
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Event handler raised when the timer runs out for the delayed update
    ''' </summary>
    Private Sub RaiseDelayedTextChanged()
        Try

            Me.m_tmrCommitChange.Stop()
            RaiseEvent DelayedTextChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    Private Sub m_tmrCommitChange_Tick(sender As Object, e As EventArgs) Handles m_tmrCommitChange.Tick
        RaiseDelayedTextChanged()
    End Sub

    ''' <summary>
    ''' Raised when a delay (timer) has occurred since the user has been typing in the textbox
    ''' </summary>
    Public Event DelayedTextChanged As DelayedTextChangedHandler

    Public Delegate Sub DelayedTextChangedHandler(sender As Object, e As EventArgs)
End Class

''' <summary>
''' Provides a tabcontroll with a flicker-free control panel.
''' </summary>
''' <remarks>This control was implemented to remove flicker on the tabcontrol.</remarks>
Friend Class CompositedTabControl
    Inherits TabControl

    Private Const WS_EX_COMPOSITED As Integer = &H2000000

    ''' <summary>
    ''' Gets the CreateParams used when creating the control.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' This property is overridden to provide a better looking (less flickery)
    ''' the tabcontrol.
    ''' </remarks>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = (cp.ExStyle Or WS_EX_COMPOSITED)
            Return cp
        End Get
    End Property
End Class

''' <summary>
''' Used to render a dropdown list whose items show an image and a text,
''' drawn faded when the control is disabled.
''' </summary>
Friend Class ImageComboBox
    Inherits ComboBox

    Private m_fntItem As Font = New Font(Me.Font, FontStyle.Regular)

    Private m_lstImages As ImageList = New ImageList() With {.ColorDepth = ColorDepth.Depth32Bit}

    Private matrixItems As Single()() = {New Single() {1, 0, 0, 0, 0},
        New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0},
        New Single() {0, 0, 0, 0.5F, 0}, New Single() {0, 0, 0, 0, 1}}

    Private m_cmDisabled As System.Drawing.Imaging.ColorMatrix = New System.Drawing.Imaging.ColorMatrix(matrixItems)

    ''' <summary>
    ''' Creates a new ImageComboBox.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        MyBase.New()

        'set the draw mode to custom
        Me.DrawMode = DrawMode.OwnerDrawFixed
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Property ItemFont As Font
        Get

            Return m_fntItem
        End Get
        Set(ByVal value As Font)
            m_fntItem = value
        End Set
    End Property
    Public ReadOnly Property Images As ImageList
        Get
            Return Me.m_lstImages
        End Get

    End Property

    Private Sub DrawComboBoxItem(sender As Object, e As DrawItemEventArgs) Handles Me.DrawItem
        Try

            e.DrawBackground()

            e.DrawFocusRectangle()

            If Not Me.Enabled Then
                e.Graphics.FillRectangle(SystemBrushes.ButtonFace, e.Bounds)
            End If

            If e.Index >= 0 Then
                Dim ici As ImageComboItem = TryCast(Me.Items(e.Index), ImageComboItem)
                If ici IsNot Nothing Then
                    'If the image index is in range draw the image.
                    If ((Me.Images IsNot Nothing) AndAlso (ici.ImageIndex >= 0) AndAlso (ici.ImageIndex < Me.Images.Images.Count)) Then

                        If Me.Enabled Then
                            Using img As Image = Me.Images.Images.Item(ici.ImageIndex)
                                e.Graphics.DrawImage(img, e.Bounds.Left, e.Bounds.Top)
                            End Using
                        Else
                            Using attributes As System.Drawing.Imaging.ImageAttributes = New System.Drawing.Imaging.ImageAttributes()
                                attributes.SetColorMatrix(m_cmDisabled, System.Drawing.Imaging.ColorMatrixFlag.[Default], System.Drawing.Imaging.ColorAdjustType.Bitmap)

                                Dim img As Image = Me.Images.Images.Item(ici.ImageIndex)
                                Dim rect As Rectangle = New Rectangle(e.Bounds.Left, e.Bounds.Top, img.Width, img.Height)

                                e.Graphics.DrawImage(img, rect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, attributes)

                                img.Dispose()
                                img = Nothing
                            End Using
                        End If
                    End If
                    If ici.Label.Trim = String.Empty Then Exit Sub

                    'get the rectangle area to draw
                    If Me.ItemFont Is Nothing Then Exit Sub

                    Dim textBounds As Rectangle = e.Bounds
                    textBounds.Inflate(-ImageHelpers.ScaleAndRound(2), -ImageHelpers.ScaleAndRound(2))

                    If Me.Images IsNot Nothing Then
                        Dim iOffset As Integer = Me.Images.ImageSize.Width + (ImageHelpers.ScaleAndRound(4))
                        textBounds.X += iOffset
                        textBounds.Width -= iOffset
                    End If

                    Using strFormat As StringFormat = StringFormat.GenericTypographic
                        strFormat.LineAlignment = StringAlignment.Center
                        If Me.Enabled Then
                            e.Graphics.DrawString(ici.Label, Me.ItemFont, SystemBrushes.ControlText, textBounds, strFormat)
                        Else
                            e.Graphics.DrawString(ici.Label, Me.ItemFont, SystemBrushes.GrayText, textBounds, strFormat)
                        End If
                    End Using
                End If
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Represents an item to be displayed in the ImageComboBox.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImageComboItem

        ''' <summary>
        ''' The value to display in the list.
        ''' </summary>
        Public Label As String = String.Empty

        ''' <summary>
        ''' The index of the image to be draw.
        ''' </summary>
        Public ImageIndex As Integer = -1

        ''' <summary>
        ''' A new ImageComboItem object is instantiated and initialized with values provided.
        ''' </summary>
        ''' <param name="itemLabel">The value to display in the list.</param>
        ''' <param name="itemImageIndex">The index of the image to be draw.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal itemLabel As String, ByVal itemImageIndex As Integer)
            Me.Label = itemLabel
            Me.ImageIndex = itemImageIndex
        End Sub

    End Class

End Class
