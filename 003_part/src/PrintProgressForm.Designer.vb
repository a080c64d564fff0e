<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PrintProgressForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PicIcon = New System.Windows.Forms.PictureBox
        Me.LblInfo = New System.Windows.Forms.Label
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.PicProgress = New System.Windows.Forms.PictureBox
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicIcon
        '
        Me.PicIcon.Location = New System.Drawing.Point(8, 8)
        Me.PicIcon.Name = ""
        Me.PicIcon.Size = New System.Drawing.Size(32, 32)
        Me.PicIcon.TabIndex = 0
        Me.PicIcon.TabStop = False
        '
        'LblInfo
        '
        Me.LblInfo.Location = New System.Drawing.Point(0, 4)
        Me.LblInfo.Name = ""
        Me.LblInfo.Size = New System.Drawing.Size(308, 95)
        Me.LblInfo.TabIndex = 1
        Me.LblInfo.Text = ""
        Me.LblInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LblInfo.UseMnemonic = False
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(109, 134)
        Me.BtnCancel.Name = ""
        Me.BtnCancel.Size = New System.Drawing.Size(90, 24)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = ""
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'PicProgress
        '
        Me.PicProgress.Location = New System.Drawing.Point(19, 113)
        Me.PicProgress.Name = ""
        Me.PicProgress.Size = New System.Drawing.Size(270, 14)
        Me.PicProgress.TabIndex = 3
        Me.PicProgress.TabStop = False
        '
        'PrintProgressForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(308, 168)
        Me.ControlBox = False
        Me.Controls.Add(Me.PicProgress)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.PicIcon)
        Me.Controls.Add(Me.LblInfo)
        Me.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ""
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicIcon As System.Windows.Forms.PictureBox
    Friend WithEvents LblInfo As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents PicProgress As System.Windows.Forms.PictureBox
End Class
