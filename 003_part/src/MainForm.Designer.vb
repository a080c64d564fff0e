Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _picProgress As System.Windows.Forms.PictureBox
    Public WithEvents _cmbRibbon As AxXtremeCommandBars.AxCommandBars
    Friend WithEvents _txtPage As DelayedTextBox
    Friend WithEvents _ofdMain As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _tlpWelcome As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _pnlClient As System.Windows.Forms.Panel
    Friend WithEvents _picWelcomeTop As System.Windows.Forms.PictureBox
    Friend WithEvents _tlpWelcomeBottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _lblWelcomeBottomDesc As System.Windows.Forms.Label
    Friend WithEvents _lblWelcomeBottomInfo As System.Windows.Forms.Label
    Friend WithEvents _lnkWelcomeBottom As System.Windows.Forms.LinkLabel
    Friend WithEvents _wbWelcome As System.Windows.Forms.WebBrowser
    Friend WithEvents _wbSidebar As System.Windows.Forms.WebBrowser
    Friend WithEvents _tlpMessage As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _picMessage As System.Windows.Forms.PictureBox
    Friend WithEvents _lblMessage As System.Windows.Forms.Label
    Friend WithEvents _ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents _tabDocuments As CompositedTabControl

    Private Sub UpdateElementAttribute(elementId As String, enabled As Boolean)
        Try
            Dim element As HtmlElement = _wbSidebar.Document.GetElementById(elementId)

            If element Is Nothing Then
                Exit Sub
            End If

            Dim tagName As String = "HTML"
            Dim currentValue As String = element.GetAttribute("maxScrollWidth")
            Dim newValue As String

            newValue = currentValue.Replace("noscroll" & tagName, String.Empty)
            newValue = newValue.Replace("auto", "noscroll")

            If Not enabled Then
                newValue = newValue & "noscroll" & tagName
            End If

            element.SetAttribute("maxScrollWidth", newValue)
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 63705), "")
        End Try
    End Sub

    Private Sub OnSidebarDocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles _wbSidebar.DocumentCompleted
        _sidebarPageLoaded = True
    End Sub

    Private Sub OnSidebarNavigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles _wbSidebar.Navigating
        Try
            Dim url As String = e.Url.ToString.ToLower

            If url.Contains("eldano.example") Then
                ToggleSidebar()
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 60275), "")
        End Try
    End Sub

    Private Sub ApplySidebarState()
        Try
            Dim newWidth As Integer = 0

            Select Case _viewMode
                Case ViewMode.None
                    Exit Sub
                Case ViewMode.Collapsed
                    newWidth = ImageHelpers.ScaleAndRound(36)
                Case ViewMode.Expanded
                    newWidth = ImageHelpers.ScaleAndRound(240)
                Case Else
            End Select

            If newWidth <> 0 Then
                _wbSidebar.Width = newWidth
            End If
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 62104), "")
        End Try
    End Sub

    Private Sub ToggleSidebar()
        Try
            Select Case _viewMode
                Case ViewMode.None
                    Exit Sub
                Case ViewMode.Collapsed
                    _viewMode = ViewMode.Expanded
                Case ViewMode.Expanded
                    _viewMode = ViewMode.Collapsed
                Case Else
            End Select

            ApplySidebarState()
        Catch ex As Exception
            AppUtilities.LogException(ex, StringPool.ResolveString("", 57740), "")
        End Try
    End Sub

    Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Refresh()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me._picProgress = New System.Windows.Forms.PictureBox()
        Me._cmbRibbon = New AxXtremeCommandBars.AxCommandBars()
        Me._ofdMain = New System.Windows.Forms.OpenFileDialog()
        Me._tlpWelcome = New System.Windows.Forms.TableLayoutPanel()
        Me._picWelcomeTop = New System.Windows.Forms.PictureBox()
        Me._tlpWelcomeBottom = New System.Windows.Forms.TableLayoutPanel()
        Me._lblWelcomeBottomDesc = New System.Windows.Forms.Label()
        Me._lblWelcomeBottomInfo = New System.Windows.Forms.Label()
        Me._lnkWelcomeBottom = New System.Windows.Forms.LinkLabel()
        Me._wbWelcome = New System.Windows.Forms.WebBrowser()
        Me._pnlClient = New System.Windows.Forms.Panel()
        Me._wbSidebar = New System.Windows.Forms.WebBrowser()
        Me._tlpMessage = New System.Windows.Forms.TableLayoutPanel()
        Me._picMessage = New System.Windows.Forms.PictureBox()
        Me._lblMessage = New System.Windows.Forms.Label()
        Me._ttMain = New System.Windows.Forms.ToolTip(Me._components)
        Me._tabDocuments = New CompositedTabControl()
        Me._txtPage = New DelayedTextBox()
        CType(Me._picProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._cmbRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tlpWelcome.SuspendLayout()
        CType(Me._picWelcomeTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tlpWelcomeBottom.SuspendLayout()
        Me._pnlClient.SuspendLayout()
        Me._tlpMessage.SuspendLayout()
        CType(Me._picMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me._picProgress.Location = New System.Drawing.Point(611, 489)
        Me._picProgress.Name = StringPool.ResolveString("", 62485)
        Me._picProgress.Size = New System.Drawing.Size(240, 24)
        Me._picProgress.TabIndex = 7
        Me._picProgress.TabStop = False
        Me._cmbRibbon.Enabled = True
        Me._cmbRibbon.Location = New System.Drawing.Point(41, 38)
        Me._cmbRibbon.Name = StringPool.ResolveString("", 62789)
        Me._cmbRibbon.OcxState = CType(resources.GetObject(StringPool.ResolveString("", 62919)), System.Windows.Forms.AxHost.State)
        Me._cmbRibbon.Size = New System.Drawing.Size(24, 24)
        Me._cmbRibbon.TabIndex = 9
        Me._ofdMain.AddExtension = False
        Me._ofdMain.DereferenceLinks = False
        Me._ofdMain.Filter = StringPool.ResolveString("", 58091)
        Me._ofdMain.Multiselect = True
        Me._tlpWelcome.ColumnCount = 2
        Me._tlpWelcome.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._tlpWelcome.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._tlpWelcome.Controls.Add(Me._picWelcomeTop, 0, 0)
        Me._tlpWelcome.Controls.Add(Me._tlpWelcomeBottom, 0, 2)
        Me._tlpWelcome.Controls.Add(Me._wbWelcome, 0, 1)
        Me._tlpWelcome.Location = New System.Drawing.Point(110, 51)
        Me._tlpWelcome.Name = StringPool.ResolveString("", 58483)
        Me._tlpWelcome.RowCount = 3
        Me._tlpWelcome.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me._tlpWelcome.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._tlpWelcome.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me._tlpWelcome.Size = New System.Drawing.Size(760, 514)
        Me._tlpWelcome.TabIndex = 10
        Me._tlpWelcome.Visible = False
        Me._tlpWelcome.SetColumnSpan(Me._picWelcomeTop, 2)
        Me._picWelcomeTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me._picWelcomeTop.Location = New System.Drawing.Point(0, 0)
        Me._picWelcomeTop.Margin = New System.Windows.Forms.Padding(0)
        Me._picWelcomeTop.Name = StringPool.ResolveString("", 57540)
        Me._picWelcomeTop.Size = New System.Drawing.Size(760, 92)
        Me._picWelcomeTop.TabIndex = 0
        Me._picWelcomeTop.TabStop = False
        Me._tlpWelcomeBottom.ColumnCount = 4
        Me._tlpWelcome.SetColumnSpan(Me._tlpWelcomeBottom, 2)
        Me._tlpWelcomeBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me._tlpWelcomeBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._tlpWelcomeBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me._tlpWelcomeBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me._tlpWelcomeBottom.Controls.Add(Me._lblWelcomeBottomDesc, 1, 0)
        Me._tlpWelcomeBottom.Controls.Add(Me._lblWelcomeBottomInfo, 2, 0)
        Me._tlpWelcomeBottom.Controls.Add(Me._lnkWelcomeBottom, 1, 2)
        Me._tlpWelcomeBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me._tlpWelcomeBottom.Location = New System.Drawing.Point(0, 438)
        Me._tlpWelcomeBottom.Margin = New System.Windows.Forms.Padding(0)
        Me._tlpWelcomeBottom.Name = StringPool.ResolveString("", 62107)
        Me._tlpWelcomeBottom.RowCount = 3
        Me._tlpWelcomeBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me._tlpWelcomeBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me._tlpWelcomeBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me._tlpWelcomeBottom.Size = New System.Drawing.Size(760, 76)
        Me._tlpWelcomeBottom.TabIndex = 1
        Me._lblWelcomeBottomDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me._lblWelcomeBottomDesc.Location = New System.Drawing.Point(35, 0)
        Me._lblWelcomeBottomDesc.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me._lblWelcomeBottomDesc.Name = StringPool.ResolveString("", 63516)
        Me._tlpWelcomeBottom.SetRowSpan(Me._lblWelcomeBottomDesc, 2)
        Me._lblWelcomeBottomDesc.Size = New System.Drawing.Size(342, 42)
        Me._lblWelcomeBottomDesc.TabIndex = 0
        Me._lblWelcomeBottomDesc.Text = StringPool.ResolveString("", 59073)
        Me._lblWelcomeBottomDesc.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me._lblWelcomeBottomInfo.AutoSize = True
        Me._lblWelcomeBottomInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me._lblWelcomeBottomInfo.Location = New System.Drawing.Point(383, 0)
        Me._lblWelcomeBottomInfo.Name = StringPool.ResolveString("", 59160)
        Me._tlpWelcomeBottom.SetRowSpan(Me._lblWelcomeBottomInfo, 3)
        Me._lblWelcomeBottomInfo.Size = New System.Drawing.Size(342, 76)
        Me._lblWelcomeBottomInfo.TabIndex = 1
        Me._lblWelcomeBottomInfo.Text = StringPool.ResolveString("", 59073)
        Me._lblWelcomeBottomInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._lnkWelcomeBottom.AutoSize = True
        Me._lnkWelcomeBottom.LinkColor = System.Drawing.Color.Blue
        Me._lnkWelcomeBottom.Location = New System.Drawing.Point(35, 44)
        Me._lnkWelcomeBottom.Name = StringPool.ResolveString("", 62536)
        Me._lnkWelcomeBottom.Size = New System.Drawing.Size(21, 15)
        Me._lnkWelcomeBottom.TabIndex = 2
        Me._lnkWelcomeBottom.TabStop = True
        Me._lnkWelcomeBottom.Text = StringPool.ResolveString("", 59073)
        Me._wbWelcome.AllowWebBrowserDrop = False
        Me._tlpWelcome.SetColumnSpan(Me._wbWelcome, 2)
        Me._wbWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me._wbWelcome.IsWebBrowserContextMenuEnabled = False
        Me._wbWelcome.Location = New System.Drawing.Point(0, 92)
        Me._wbWelcome.Margin = New System.Windows.Forms.Padding(0)
        Me._wbWelcome.MinimumSize = New System.Drawing.Size(20, 20)
        Me._wbWelcome.Name = StringPool.ResolveString("", 60876)
        Me._wbWelcome.ScrollBarsEnabled = False
        Me._wbWelcome.Size = New System.Drawing.Size(760, 346)
        Me._wbWelcome.TabIndex = 2
        Me._wbWelcome.WebBrowserShortcutsEnabled = False
        Me._pnlClient.Controls.Add(Me._tabDocuments)
        Me._pnlClient.Controls.Add(Me._wbSidebar)
        Me._pnlClient.Controls.Add(Me._tlpMessage)
        Me._pnlClient.Controls.Add(Me._tlpWelcome)
        Me._pnlClient.Location = New System.Drawing.Point(229, 107)
        Me._pnlClient.Name = StringPool.ResolveString("", 63648)
        Me._pnlClient.Size = New System.Drawing.Size(776, 617)
        Me._pnlClient.TabIndex = 11
        Me._wbSidebar.AllowWebBrowserDrop = False
        Me._wbSidebar.Dock = System.Windows.Forms.DockStyle.Left
        Me._wbSidebar.IsWebBrowserContextMenuEnabled = False
        Me._wbSidebar.Location = New System.Drawing.Point(0, 0)
        Me._wbSidebar.MinimumSize = New System.Drawing.Size(20, 20)
        Me._wbSidebar.Name = StringPool.ResolveString("", 60375)
        Me._wbSidebar.ScrollBarsEnabled = False
        Me._wbSidebar.Size = New System.Drawing.Size(240, 617)
        Me._wbSidebar.TabIndex = 12
        Me._wbSidebar.Visible = False
        Me._wbSidebar.WebBrowserShortcutsEnabled = False
        Me._tlpMessage.ColumnCount = 2
        Me._tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me._tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 365.0!))
        Me._tlpMessage.Controls.Add(Me._picMessage, 0, 0)
        Me._tlpMessage.Controls.Add(Me._lblMessage, 1, 0)
        Me._tlpMessage.Location = New System.Drawing.Point(0, 0)
        Me._tlpMessage.Name = StringPool.ResolveString("", 62941)
        Me._tlpMessage.RowCount = 1
        Me._tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me._tlpMessage.Size = New System.Drawing.Size(498, 96)
        Me._tlpMessage.TabIndex = 12
        Me._tlpMessage.Visible = False
        Me._picMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me._picMessage.Location = New System.Drawing.Point(0, 0)
        Me._picMessage.Margin = New System.Windows.Forms.Padding(0)
        Me._picMessage.Name = StringPool.ResolveString("", 61852)
        Me._picMessage.Size = New System.Drawing.Size(128, 96)
        Me._picMessage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me._picMessage.TabIndex = 0
        Me._picMessage.TabStop = False
        Me._lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me._lblMessage.Location = New System.Drawing.Point(131, 0)
        Me._lblMessage.Name = StringPool.ResolveString("", 59031)
        Me._lblMessage.Size = New System.Drawing.Size(364, 96)
        Me._lblMessage.TabIndex = 1
        Me._lblMessage.Text = StringPool.ResolveString("", 59073)
        Me._lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._tabDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me._tabDocuments.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me._tabDocuments.ItemSize = New System.Drawing.Size(0, 22)
        Me._tabDocuments.Location = New System.Drawing.Point(240, 0)
        Me._tabDocuments.Name = StringPool.ResolveString("", 60148)
        Me._tabDocuments.SelectedIndex = 0
        Me._tabDocuments.ShowToolTips = True
        Me._tabDocuments.Size = New System.Drawing.Size(536, 617)
        Me._tabDocuments.TabIndex = 11
        Me._tabDocuments.Visible = False
        Me._txtPage.Location = New System.Drawing.Point(12, 68)
        Me._txtPage.Name = StringPool.ResolveString("", 63190)
        Me._txtPage.Size = New System.Drawing.Size(98, 23)
        Me._txtPage.TabIndex = 0
        Me._txtPage.Text = StringPool.ResolveString("", 62168)
        Me._txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1307, 826)
        Me.Controls.Add(Me._pnlClient)
        Me.Controls.Add(Me._txtPage)
        Me.Controls.Add(Me._cmbRibbon)
        Me.Controls.Add(Me._picProgress)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(StringPool.ResolveString("", 59738), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject(StringPool.ResolveString("", 61340)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(400, 240)
        Me.Name = StringPool.ResolveString("", 61810)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = StringPool.ResolveString("", 61370)
        CType(Me._picProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._cmbRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tlpWelcome.ResumeLayout(False)
        CType(Me._picWelcomeTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tlpWelcomeBottom.ResumeLayout(False)
        Me._tlpWelcomeBottom.PerformLayout()
        Me._pnlClient.ResumeLayout(False)
        Me._tlpMessage.ResumeLayout(False)
        CType(Me._picMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
