<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMK0391_選択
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTITLE = New System.Windows.Forms.Label
        Me.pnlFoot = New System.Windows.Forms.Panel
        Me.cmdSearch1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.lblSelect = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblCancel = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.ExitHintLabel = New System.Windows.Forms.Label
        Me.dgvBody = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.FloralWhite
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(412, 28)
        Me.lblTITLE.TabIndex = 79
        Me.lblTITLE.Text = "ファイル選択"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFoot
        '
        Me.pnlFoot.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlFoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFoot.Controls.Add(Me.cmdSearch1)
        Me.pnlFoot.Controls.Add(Me.Label5)
        Me.pnlFoot.Controls.Add(Me.cmdSelect)
        Me.pnlFoot.Controls.Add(Me.lblSelect)
        Me.pnlFoot.Controls.Add(Me.cmdCancel)
        Me.pnlFoot.Controls.Add(Me.lblCancel)
        Me.pnlFoot.Controls.Add(Me.cmdExit)
        Me.pnlFoot.Controls.Add(Me.ExitHintLabel)
        Me.pnlFoot.Location = New System.Drawing.Point(5, 332)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(413, 60)
        Me.pnlFoot.TabIndex = 83
        '
        'cmdSearch1
        '
        Me.cmdSearch1.BackColor = System.Drawing.Color.LightGreen
        Me.cmdSearch1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSearch1.ForeColor = System.Drawing.Color.Black
        Me.cmdSearch1.Location = New System.Drawing.Point(232, 24)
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
        Me.Label5.Location = New System.Drawing.Point(232, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "F11"
        Me.Label5.Visible = False
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSelect.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSelect.ForeColor = System.Drawing.Color.DarkGreen
        Me.cmdSelect.Location = New System.Drawing.Point(324, 24)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(80, 30)
        Me.cmdSelect.TabIndex = 9
        Me.cmdSelect.TabStop = False
        Me.cmdSelect.Tag = "1"
        Me.cmdSelect.Text = "選択"
        Me.cmdSelect.UseVisualStyleBackColor = False
        '
        'lblSelect
        '
        Me.lblSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSelect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelect.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(324, 8)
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
        Me.cmdCancel.Location = New System.Drawing.Point(92, 24)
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
        Me.lblCancel.Location = New System.Drawing.Point(92, 8)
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
        Me.cmdExit.Location = New System.Drawing.Point(4, 24)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(80, 30)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.TabStop = False
        Me.cmdExit.Tag = "1"
        Me.cmdExit.Text = "戻る"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'ExitHintLabel
        '
        Me.ExitHintLabel.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ExitHintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExitHintLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ExitHintLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExitHintLabel.Location = New System.Drawing.Point(4, 8)
        Me.ExitHintLabel.Name = "ExitHintLabel"
        Me.ExitHintLabel.Size = New System.Drawing.Size(78, 16)
        Me.ExitHintLabel.TabIndex = 6
        Me.ExitHintLabel.Text = "F1"
        '
        'dgvBody
        '
        Me.dgvBody.AllowUserToAddRows = False
        Me.dgvBody.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBody.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBody.ColumnHeadersHeight = 24
        Me.dgvBody.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBody.Location = New System.Drawing.Point(8, 58)
        Me.dgvBody.MultiSelect = False
        Me.dgvBody.Name = "dgvBody"
        Me.dgvBody.ReadOnly = True
        Me.dgvBody.RowHeadersVisible = False
        Me.dgvBody.RowTemplate.Height = 21
        Me.dgvBody.Size = New System.Drawing.Size(412, 236)
        Me.dgvBody.TabIndex = 84
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(67, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(295, 25)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "読込ファイルを選択してください。"
        '
        'FrmMK0391_選択
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvBody)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.lblTITLE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "FrmMK0391_選択"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmMK1279_選択"
        Me.pnlFoot.ResumeLayout(False)
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents cmdSearch1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCancel As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents ExitHintLabel As System.Windows.Forms.Label
    Friend WithEvents dgvBody As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
