<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PrintOptionsDialog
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
        Me.LblPrinter = New System.Windows.Forms.Label()
        Me.PrinterBox = New System.Windows.Forms.ComboBox()
        Me.LblFrom = New System.Windows.Forms.Label()
        Me.FromBox = New System.Windows.Forms.NumericUpDown()
        Me.LblTo = New System.Windows.Forms.Label()
        Me.ToBox = New System.Windows.Forms.NumericUpDown()
        Me.LblCopies = New System.Windows.Forms.Label()
        Me.CopiesBox = New System.Windows.Forms.NumericUpDown()
        Me.CollateBox = New System.Windows.Forms.CheckBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        CType(Me.FromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CopiesBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblPrinter
        '
        Me.LblPrinter.Location = New System.Drawing.Point(12, 15)
        Me.LblPrinter.Name = "LblPrinter"
        Me.LblPrinter.Size = New System.Drawing.Size(104, 18)
        Me.LblPrinter.TabIndex = 0
        Me.LblPrinter.Text = ""
        '
        'PrinterBox
        '
        Me.PrinterBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterBox.Location = New System.Drawing.Point(120, 12)
        Me.PrinterBox.Name = "PrinterBox"
        Me.PrinterBox.Size = New System.Drawing.Size(220, 22)
        Me.PrinterBox.TabIndex = 1
        '
        'LblFrom
        '
        Me.LblFrom.Location = New System.Drawing.Point(12, 47)
        Me.LblFrom.Name = "LblFrom"
        Me.LblFrom.Size = New System.Drawing.Size(104, 18)
        Me.LblFrom.TabIndex = 2
        Me.LblFrom.Text = ""
        '
        'FromBox
        '
        Me.FromBox.Location = New System.Drawing.Point(120, 44)
        Me.FromBox.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.FromBox.Name = "FromBox"
        Me.FromBox.Size = New System.Drawing.Size(64, 22)
        Me.FromBox.TabIndex = 3
        '
        'LblTo
        '
        Me.LblTo.Location = New System.Drawing.Point(188, 47)
        Me.LblTo.Name = "LblTo"
        Me.LblTo.Size = New System.Drawing.Size(40, 18)
        Me.LblTo.TabIndex = 4
        Me.LblTo.Text = ""
        Me.LblTo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ToBox
        '
        Me.ToBox.Location = New System.Drawing.Point(232, 44)
        Me.ToBox.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.ToBox.Name = "ToBox"
        Me.ToBox.Size = New System.Drawing.Size(64, 22)
        Me.ToBox.TabIndex = 5
        '
        'LblCopies
        '
        Me.LblCopies.Location = New System.Drawing.Point(12, 79)
        Me.LblCopies.Name = "LblCopies"
        Me.LblCopies.Size = New System.Drawing.Size(104, 18)
        Me.LblCopies.TabIndex = 6
        Me.LblCopies.Text = ""
        '
        'CopiesBox
        '
        Me.CopiesBox.Location = New System.Drawing.Point(120, 76)
        Me.CopiesBox.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.CopiesBox.Name = "CopiesBox"
        Me.CopiesBox.Size = New System.Drawing.Size(64, 22)
        Me.CopiesBox.TabIndex = 7
        '
        'CollateBox
        '
        Me.CollateBox.Location = New System.Drawing.Point(120, 106)
        Me.CollateBox.Name = "CollateBox"
        Me.CollateBox.Size = New System.Drawing.Size(220, 20)
        Me.CollateBox.TabIndex = 8
        Me.CollateBox.Text = ""
        Me.CollateBox.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(154, 142)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 24)
        Me.BtnOk.TabIndex = 9
        Me.BtnOk.Text = ""
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(250, 142)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 24)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = ""
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'PrintOptionsDialog
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(352, 178)
        Me.Controls.Add(Me.LblPrinter)
        Me.Controls.Add(Me.PrinterBox)
        Me.Controls.Add(Me.LblFrom)
        Me.Controls.Add(Me.FromBox)
        Me.Controls.Add(Me.LblTo)
        Me.Controls.Add(Me.ToBox)
        Me.Controls.Add(Me.LblCopies)
        Me.Controls.Add(Me.CopiesBox)
        Me.Controls.Add(Me.CollateBox)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintOptionsDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        CType(Me.FromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CopiesBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblPrinter As System.Windows.Forms.Label
    Friend WithEvents PrinterBox As System.Windows.Forms.ComboBox
    Friend WithEvents LblFrom As System.Windows.Forms.Label
    Friend WithEvents FromBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblTo As System.Windows.Forms.Label
    Friend WithEvents ToBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblCopies As System.Windows.Forms.Label
    Friend WithEvents CopiesBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents CollateBox As System.Windows.Forms.CheckBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
