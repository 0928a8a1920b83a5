<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMK0391_変更
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTITLE = New System.Windows.Forms.Label
        Me.dgvBody = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtHeader = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPrinter = New System.Windows.Forms.TextBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTITLE.ForeColor = System.Drawing.Color.FloralWhite
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(884, 28)
        Me.lblTITLE.Text = "取込定義"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvBody
        '
        Me.dgvBody.AllowUserToAddRows = False
        Me.dgvBody.AllowUserToDeleteRows = False
        Me.dgvBody.AllowUserToResizeRows = False
        Me.dgvBody.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBody.Location = New System.Drawing.Point(8, 40)
        Me.dgvBody.Name = "dgvBody"
        Me.dgvBody.RowHeadersVisible = False
        Me.dgvBody.Size = New System.Drawing.Size(884, 470)
        Me.dgvBody.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 520)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 22)
        Me.Label1.Text = "帳票ヘッダー"
        '
        'txtHeader
        '
        Me.txtHeader.Location = New System.Drawing.Point(112, 518)
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.Size = New System.Drawing.Size(780, 22)
        Me.txtHeader.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 548)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 22)
        Me.Label2.Text = "プリンター"
        '
        'txtPrinter
        '
        Me.txtPrinter.Location = New System.Drawing.Point(112, 546)
        Me.txtPrinter.Name = "txtPrinter"
        Me.txtPrinter.Size = New System.Drawing.Size(780, 22)
        Me.txtPrinter.TabIndex = 3
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(8, 580)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(100, 40)
        Me.cmdExit.TabStop = False
        Me.cmdExit.Text = "F1" & vbCrLf & "戻る"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(792, 580)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(100, 40)
        Me.cmdSave.TabStop = False
        Me.cmdSave.Text = "F12" & vbCrLf & "保存"
        '
        'FrmMK0391_変更
        '
        Me.ClientSize = New System.Drawing.Size(900, 628)
        Me.Controls.Add(Me.lblTITLE)
        Me.Controls.Add(Me.dgvBody)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHeader)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPrinter)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "FrmMK0391_変更"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "取込定義"
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents dgvBody As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPrinter As System.Windows.Forms.TextBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
End Class
