Partial Class MessageDialog
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DontAskAgainBox = New System.Windows.Forms.CheckBox()
        Me.IconPicture = New System.Windows.Forms.PictureBox()
        Me.HelpLink = New System.Windows.Forms.LinkLabel()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.WarningIconPicture = New System.Windows.Forms.PictureBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CaptionDetailsLabel = New System.Windows.Forms.Label()
        Me.InfoIconPicture = New System.Windows.Forms.PictureBox()
        Me.CaptionLayout = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        Me.ButtonLayout.SuspendLayout()
        CType(Me.WarningIconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoIconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CaptionLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'DontAskAgainBox
        '
        Me.DontAskAgainBox.AutoSize = True
        Me.DontAskAgainBox.Location = New System.Drawing.Point(12, 16)
        Me.DontAskAgainBox.Margin = New System.Windows.Forms.Padding(12, 16, 3, 0)
        Me.DontAskAgainBox.Name = "chkDontAskAgain"
        Me.DontAskAgainBox.Size = New System.Drawing.Size(35, 18)
        Me.DontAskAgainBox.TabIndex = 1
        Me.DontAskAgainBox.Text = ""
        Me.DontAskAgainBox.UseVisualStyleBackColor = True
        '
        'IconPicture
        '
        Me.IconPicture.Location = New System.Drawing.Point(12, 16)
        Me.IconPicture.Margin = New System.Windows.Forms.Padding(12, 16, 12, 3)
        Me.IconPicture.Name = "pib"
        Me.IconPicture.Size = New System.Drawing.Size(32, 32)
        Me.IconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconPicture.TabIndex = 52
        Me.IconPicture.TabStop = False
        '
        'HelpLink
        '
        Me.MainLayout.SetColumnSpan(Me.HelpLink, 2)
        Me.HelpLink.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpLink.Location = New System.Drawing.Point(3, 72)
        Me.HelpLink.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.HelpLink.Name = "llbLink"
        Me.HelpLink.Size = New System.Drawing.Size(335, 24)
        Me.HelpLink.TabIndex = 2
        Me.HelpLink.TabStop = True
        Me.HelpLink.Text = "Text"
        Me.HelpLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.HelpLink.Visible = False
        '
        'MainLayout
        '
        Me.MainLayout.AutoSize = True
        Me.MainLayout.ColumnCount = 2
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.MessageLabel, 1, 0)
        Me.MainLayout.Controls.Add(Me.IconPicture, 0, 0)
        Me.MainLayout.Controls.Add(Me.HelpLink, 0, 2)
        Me.MainLayout.Controls.Add(Me.ButtonLayout, 0, 3)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.MinimumSize = New System.Drawing.Size(250, 130)
        Me.MainLayout.Name = "tlsText"
        Me.MainLayout.RowCount = 4
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.MainLayout.Size = New System.Drawing.Size(341, 144)
        Me.MainLayout.TabIndex = 0
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoEllipsis = True
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.Location = New System.Drawing.Point(59, 16)
        Me.MessageLabel.Margin = New System.Windows.Forms.Padding(3, 16, 3, 0)
        Me.MessageLabel.MaximumSize = New System.Drawing.Size(916, 474)
        Me.MessageLabel.MinimumSize = New System.Drawing.Size(178, 37)
        Me.MessageLabel.Name = "lblText"
        Me.MessageLabel.Size = New System.Drawing.Size(178, 37)
        Me.MessageLabel.TabIndex = 1
        Me.MessageLabel.Text = ""
        Me.MessageLabel.UseMnemonic = False
        '
        'ButtonLayout
        '
        Me.ButtonLayout.AutoSize = True
        Me.ButtonLayout.ColumnCount = 4
        Me.MainLayout.SetColumnSpan(Me.ButtonLayout, 2)
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.ButtonLayout.Controls.Add(Me.DontAskAgainBox, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.OkButton, 1, 0)
        Me.ButtonLayout.Controls.Add(Me.CancelButton, 2, 0)
        Me.ButtonLayout.Controls.Add(Me.AbortButton, 3, 0)
        Me.ButtonLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayout.Location = New System.Drawing.Point(0, 96)
        Me.ButtonLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonLayout.Name = "tlsButtons"
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(341, 48)
        Me.ButtonLayout.TabIndex = 3
        '
        'OkButton
        '
        Me.OkButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OkButton.Location = New System.Drawing.Point(64, 9)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(86, 30)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelButton.Location = New System.Drawing.Point(156, 9)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(86, 30)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = ""
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'AbortButton
        '
        Me.AbortButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AbortButton.Location = New System.Drawing.Point(248, 9)
        Me.AbortButton.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.AbortButton.Name = "btnAbort"
        Me.AbortButton.Size = New System.Drawing.Size(90, 30)
        Me.AbortButton.TabIndex = 6
        Me.AbortButton.Text = ""
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'WarningIconPicture
        '
        Me.WarningIconPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.WarningIconPicture.Location = New System.Drawing.Point(3, 27)
        Me.WarningIconPicture.Name = "pibWarning"
        Me.WarningIconPicture.Size = New System.Drawing.Size(18, 18)
        Me.WarningIconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.WarningIconPicture.TabIndex = 60
        Me.WarningIconPicture.TabStop = False
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoLabel.Location = New System.Drawing.Point(27, 0)
        Me.InfoLabel.Name = "lblInfo"
        Me.InfoLabel.Size = New System.Drawing.Size(28, 24)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = ""
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLayout.SetColumnSpan(Me.CaptionLabel, 2)
        Me.CaptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptionLabel.Location = New System.Drawing.Point(3, 48)
        Me.CaptionLabel.Name = "lblCaption"
        Me.CaptionLabel.Size = New System.Drawing.Size(52, 32)
        Me.CaptionLabel.TabIndex = 2
        Me.CaptionLabel.Text = ""
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'CaptionDetailsLabel
        '
        Me.CaptionDetailsLabel.AutoSize = True
        Me.CaptionDetailsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CaptionDetailsLabel.Location = New System.Drawing.Point(27, 24)
        Me.CaptionDetailsLabel.Name = "lblCaptionDetails"
        Me.CaptionDetailsLabel.Size = New System.Drawing.Size(28, 24)
        Me.CaptionDetailsLabel.TabIndex = 1
        Me.CaptionDetailsLabel.Text = ""
        Me.CaptionDetailsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InfoIconPicture
        '
        Me.InfoIconPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.InfoIconPicture.Location = New System.Drawing.Point(3, 3)
        Me.InfoIconPicture.Name = "pib2"
        Me.InfoIconPicture.Size = New System.Drawing.Size(18, 18)
        Me.InfoIconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InfoIconPicture.TabIndex = 64
        Me.InfoIconPicture.TabStop = False
        '
        'CaptionLayout
        '
        Me.CaptionLayout.ColumnCount = 2
        Me.CaptionLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.CaptionLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CaptionLayout.Controls.Add(Me.InfoIconPicture, 0, 0)
        Me.CaptionLayout.Controls.Add(Me.WarningIconPicture, 0, 1)
        Me.CaptionLayout.Controls.Add(Me.CaptionDetailsLabel, 1, 1)
        Me.CaptionLayout.Controls.Add(Me.InfoLabel, 1, 0)
        Me.CaptionLayout.Controls.Add(Me.CaptionLabel, 0, 2)
        Me.CaptionLayout.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLayout.Name = "tlsCaption"
        Me.CaptionLayout.RowCount = 3
        Me.CaptionLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.CaptionLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.CaptionLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.CaptionLayout.Size = New System.Drawing.Size(58, 80)
        Me.CaptionLayout.TabIndex = 1
        '
        'MessageDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(341, 144)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.CaptionLayout)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "YesNoCancelBox"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.ButtonLayout.ResumeLayout(False)
        Me.ButtonLayout.PerformLayout()
        CType(Me.WarningIconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoIconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CaptionLayout.ResumeLayout(False)
        Me.CaptionLayout.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend DontAskAgainBox As System.Windows.Forms.CheckBox
    Friend IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents HelpLink As System.Windows.Forms.LinkLabel
    Friend MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Friend WarningIconPicture As System.Windows.Forms.PictureBox
    Friend InfoLabel As System.Windows.Forms.Label
    Friend CaptionDetailsLabel As System.Windows.Forms.Label
    Friend CaptionLabel As System.Windows.Forms.Label
    Friend InfoIconPicture As System.Windows.Forms.PictureBox
    Friend CaptionLayout As System.Windows.Forms.TableLayoutPanel
    Friend MessageLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
End Class
