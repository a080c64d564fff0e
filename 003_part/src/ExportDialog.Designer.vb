<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ExportDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AllPagesRadio = New System.Windows.Forms.RadioButton()
        Me.RangeRadio = New System.Windows.Forms.RadioButton()
        Me.FromBox = New System.Windows.Forms.NumericUpDown()
        Me.LblTo = New System.Windows.Forms.Label()
        Me.ToBox = New System.Windows.Forms.NumericUpDown()
        Me.LblFormat = New System.Windows.Forms.Label()
        Me.FormatBox = New System.Windows.Forms.ComboBox()
        Me.LblDpi = New System.Windows.Forms.Label()
        Me.DpiBox = New System.Windows.Forms.NumericUpDown()
        Me.LblFolder = New System.Windows.Forms.Label()
        Me.FolderBox = New System.Windows.Forms.TextBox()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        CType(Me.FromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DpiBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AllPagesRadio
        '
        Me.AllPagesRadio.Checked = True
        Me.AllPagesRadio.Location = New System.Drawing.Point(12, 12)
        Me.AllPagesRadio.Name = "AllPagesRadio"
        Me.AllPagesRadio.Size = New System.Drawing.Size(260, 20)
        Me.AllPagesRadio.TabIndex = 0
        Me.AllPagesRadio.TabStop = True
        Me.AllPagesRadio.Text = ""
        Me.AllPagesRadio.UseVisualStyleBackColor = True
        '
        'RangeRadio
        '
        Me.RangeRadio.Location = New System.Drawing.Point(12, 38)
        Me.RangeRadio.Name = "RangeRadio"
        Me.RangeRadio.Size = New System.Drawing.Size(104, 20)
        Me.RangeRadio.TabIndex = 1
        Me.RangeRadio.Text = ""
        Me.RangeRadio.UseVisualStyleBackColor = True
        '
        'FromBox
        '
        Me.FromBox.Enabled = False
        Me.FromBox.Location = New System.Drawing.Point(120, 37)
        Me.FromBox.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.FromBox.Name = "FromBox"
        Me.FromBox.Size = New System.Drawing.Size(64, 22)
        Me.FromBox.TabIndex = 2
        '
        'LblTo
        '
        Me.LblTo.Location = New System.Drawing.Point(188, 40)
        Me.LblTo.Name = "LblTo"
        Me.LblTo.Size = New System.Drawing.Size(40, 18)
        Me.LblTo.TabIndex = 3
        Me.LblTo.Text = ""
        Me.LblTo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ToBox
        '
        Me.ToBox.Enabled = False
        Me.ToBox.Location = New System.Drawing.Point(232, 37)
        Me.ToBox.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.ToBox.Name = "ToBox"
        Me.ToBox.Size = New System.Drawing.Size(64, 22)
        Me.ToBox.TabIndex = 4
        '
        'LblFormat
        '
        Me.LblFormat.Location = New System.Drawing.Point(12, 72)
        Me.LblFormat.Name = "LblFormat"
        Me.LblFormat.Size = New System.Drawing.Size(104, 18)
        Me.LblFormat.TabIndex = 5
        Me.LblFormat.Text = ""
        '
        'FormatBox
        '
        Me.FormatBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatBox.Items.AddRange(New Object() {"BMP", "JPEG", "GIF", "TIFF", "PNG"})
        Me.FormatBox.Location = New System.Drawing.Point(120, 69)
        Me.FormatBox.Name = "FormatBox"
        Me.FormatBox.Size = New System.Drawing.Size(176, 22)
        Me.FormatBox.TabIndex = 6
        '
        'LblDpi
        '
        Me.LblDpi.Location = New System.Drawing.Point(12, 102)
        Me.LblDpi.Name = "LblDpi"
        Me.LblDpi.Size = New System.Drawing.Size(104, 18)
        Me.LblDpi.TabIndex = 7
        Me.LblDpi.Text = ""
        '
        'DpiBox
        '
        Me.DpiBox.Location = New System.Drawing.Point(120, 99)
        Me.DpiBox.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.DpiBox.Minimum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.DpiBox.Name = "DpiBox"
        Me.DpiBox.Size = New System.Drawing.Size(64, 22)
        Me.DpiBox.TabIndex = 8
        Me.DpiBox.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'LblFolder
        '
        Me.LblFolder.Location = New System.Drawing.Point(12, 132)
        Me.LblFolder.Name = "LblFolder"
        Me.LblFolder.Size = New System.Drawing.Size(104, 18)
        Me.LblFolder.TabIndex = 9
        Me.LblFolder.Text = ""
        '
        'FolderBox
        '
        Me.FolderBox.Location = New System.Drawing.Point(120, 129)
        Me.FolderBox.Name = "FolderBox"
        Me.FolderBox.Size = New System.Drawing.Size(220, 22)
        Me.FolderBox.TabIndex = 10
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(346, 128)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(90, 24)
        Me.BtnBrowse.TabIndex = 11
        Me.BtnBrowse.Text = ""
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(250, 170)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 24)
        Me.BtnOk.TabIndex = 12
        Me.BtnOk.Text = ""
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(346, 170)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 24)
        Me.BtnCancel.TabIndex = 13
        Me.BtnCancel.Text = ""
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'ExportDialog
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(448, 206)
        Me.Controls.Add(Me.AllPagesRadio)
        Me.Controls.Add(Me.RangeRadio)
        Me.Controls.Add(Me.FromBox)
        Me.Controls.Add(Me.LblTo)
        Me.Controls.Add(Me.ToBox)
        Me.Controls.Add(Me.LblFormat)
        Me.Controls.Add(Me.FormatBox)
        Me.Controls.Add(Me.LblDpi)
        Me.Controls.Add(Me.DpiBox)
        Me.Controls.Add(Me.LblFolder)
        Me.Controls.Add(Me.FolderBox)
        Me.Controls.Add(Me.BtnBrowse)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        CType(Me.FromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DpiBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AllPagesRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RangeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FromBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblTo As System.Windows.Forms.Label
    Friend WithEvents ToBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblFormat As System.Windows.Forms.Label
    Friend WithEvents FormatBox As System.Windows.Forms.ComboBox
    Friend WithEvents LblDpi As System.Windows.Forms.Label
    Friend WithEvents DpiBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblFolder As System.Windows.Forms.Label
    Friend WithEvents FolderBox As System.Windows.Forms.TextBox
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
