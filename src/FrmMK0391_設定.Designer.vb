<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMK0391_設定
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTenpo = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdTenpo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTITLE.ForeColor = System.Drawing.Color.FloralWhite
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(412, 28)
        Me.lblTITLE.Text = "設定"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 24)
        Me.Label1.Text = "対象店舗 :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTenpo
        '
        Me.lblTenpo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpo.Location = New System.Drawing.Point(140, 52)
        Me.lblTenpo.Name = "lblTenpo"
        Me.lblTenpo.Size = New System.Drawing.Size(272, 24)
        Me.lblTenpo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(8, 100)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(100, 40)
        Me.cmdExit.Text = "F1" & vbCrLf & "戻る"
        '
        'cmdTenpo
        '
        Me.cmdTenpo.Location = New System.Drawing.Point(320, 100)
        Me.cmdTenpo.Name = "cmdTenpo"
        Me.cmdTenpo.Size = New System.Drawing.Size(100, 40)
        Me.cmdTenpo.Text = "F5" & vbCrLf & "店舗選択"
        '
        'FrmMK0391_設定
        '
        Me.ClientSize = New System.Drawing.Size(428, 150)
        Me.Controls.Add(Me.lblTITLE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTenpo)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdTenpo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "FrmMK0391_設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTenpo As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdTenpo As System.Windows.Forms.Button
End Class
