<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMK0391_定義保存
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTITLE = New System.Windows.Forms.Label
        Me.pnlFoot = New System.Windows.Forms.Panel
        Me.cmdSearch1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.lblSelect = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblCancel = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lbl01 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSaveDir = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFileType = New System.Windows.Forms.TextBox
        Me.txtSaveFileName = New NnsTextBox.NnsTextBox
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.FloralWhite
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(585, 28)
        Me.lblTITLE.TabIndex = 79
        Me.lblTITLE.Text = "定義ファイル保存"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFoot
        '
        Me.pnlFoot.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlFoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFoot.Controls.Add(Me.cmdSearch1)
        Me.pnlFoot.Controls.Add(Me.Label5)
        Me.pnlFoot.Controls.Add(Me.cmdSave)
        Me.pnlFoot.Controls.Add(Me.lblSelect)
        Me.pnlFoot.Controls.Add(Me.cmdCancel)
        Me.pnlFoot.Controls.Add(Me.lblCancel)
        Me.pnlFoot.Controls.Add(Me.cmdExit)
        Me.pnlFoot.Controls.Add(Me.lbl01)
        Me.pnlFoot.Location = New System.Drawing.Point(5, 192)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(588, 60)
        Me.pnlFoot.TabIndex = 83
        '
        'cmdSearch1
        '
        Me.cmdSearch1.BackColor = System.Drawing.Color.LightGreen
        Me.cmdSearch1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSearch1.ForeColor = System.Drawing.Color.Black
        Me.cmdSearch1.Location = New System.Drawing.Point(331, 24)
        Me.cmdSearch1.Name = "cmdSearch1"
        Me.cmdSearch1.Size = New System.Drawing.Size(80, 30)
        Me.cmdSearch1.TabIndex = 11
        Me.cmdSearch1.TabStop = False
        Me.cmdSearch1.Tag = "1"
        Me.cmdSearch1.Text = "検索"
        Me.cmdSearch1.UseVisualStyleBackColor = False
        Me.cmdSearch1.Visible = False
        '
        'Label5
        '
        Me.Label5.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(331, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "F11"
        Me.Label5.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSave.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.DarkGreen
        Me.cmdSave.Location = New System.Drawing.Point(423, 24)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.TabStop = False
        Me.cmdSave.Tag = "1"
        Me.cmdSave.Text = "保存"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'lblSelect
        '
        Me.lblSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSelect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelect.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(423, 8)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(78, 16)
        Me.lblSelect.TabIndex = 10
        Me.lblSelect.Text = "F12"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.LightPink
        Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.Red
        Me.cmdCancel.Location = New System.Drawing.Point(169, 24)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Tag = "1"
        Me.cmdCancel.Text = "中止"
        Me.cmdCancel.UseVisualStyleBackColor = False
        Me.cmdCancel.Visible = False
        '
        'lblCancel
        '
        Me.lblCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCancel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCancel.Location = New System.Drawing.Point(169, 8)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(78, 16)
        Me.lblCancel.TabIndex = 8
        Me.lblCancel.Text = "F3"
        Me.lblCancel.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.LightCoral
        Me.cmdExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.Black
        Me.cmdExit.Location = New System.Drawing.Point(81, 24)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(80, 30)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.TabStop = False
        Me.cmdExit.Tag = "1"
        Me.cmdExit.Text = "戻る"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.Location = New System.Drawing.Point(81, 8)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(78, 16)
        Me.lbl01.TabIndex = 6
        Me.lbl01.Text = "F1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(4, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(588, 25)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "保存するファイル名を入力してください。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 28)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "保存場所 :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSaveDir
        '
        Me.txtSaveDir.AcceptsTab = True
        Me.txtSaveDir.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSaveDir.Location = New System.Drawing.Point(155, 45)
        Me.txtSaveDir.Name = "txtSaveDir"
        Me.txtSaveDir.ReadOnly = True
        Me.txtSaveDir.Size = New System.Drawing.Size(437, 26)
        Me.txtSaveDir.TabIndex = 86
        Me.txtSaveDir.TabStop = False
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 28)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "ファイル名 :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(145, 28)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "ファイルの種類 :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFileType
        '
        Me.txtFileType.AcceptsTab = True
        Me.txtFileType.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFileType.Location = New System.Drawing.Point(155, 113)
        Me.txtFileType.Name = "txtFileType"
        Me.txtFileType.ReadOnly = True
        Me.txtFileType.Size = New System.Drawing.Size(230, 26)
        Me.txtFileType.TabIndex = 90
        Me.txtFileType.TabStop = False
        '
        'txtSaveFileName
        '
        Me.txtSaveFileName.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSaveFileName.HideSelection = False
        Me.txtSaveFileName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSaveFileName.Location = New System.Drawing.Point(155, 77)
        Me.txtSaveFileName.MaxLength = 30
        Me.txtSaveFileName.Name = "txtSaveFileName"
        Me.txtSaveFileName.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.All
        Me.txtSaveFileName.NnsDecimal = 0
        Me.txtSaveFileName.NnsDefault = "0"
        Me.txtSaveFileName.NnsErrValue = False
        Me.txtSaveFileName.NnsExitCheck = True
        Me.txtSaveFileName.NnsFormat = ""
        Me.txtSaveFileName.NnsMaxByte = 30
        Me.txtSaveFileName.NnsMaxValue = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.txtSaveFileName.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSaveFileName.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txtSaveFileName.NnsMsg = ""
        Me.txtSaveFileName.NnsNextFocus = True
        Me.txtSaveFileName.NnsOnlyChar = ""
        Me.txtSaveFileName.NnsSelAll = True
        Me.txtSaveFileName.Nnsﾏｲﾅｽ = False
        Me.txtSaveFileName.Size = New System.Drawing.Size(357, 26)
        Me.txtSaveFileName.TabIndex = 92
        Me.txtSaveFileName.Tag = "2"
        Me.txtSaveFileName.Text = "123456789012345"
        '
        'FrmMK0391_定義保存
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 249)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtSaveFileName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFileType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSaveDir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.lblTITLE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "FrmMK0391_定義保存"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmMK0391_定義保存"
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents cmdSearch1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSaveDir As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFileType As System.Windows.Forms.TextBox
    Private WithEvents txtSaveFileName As NnsTextBox.NnsTextBox
End Class
