' Dialog for choosing the name of an XML definition file saved in the folder held in
' gstrIniCSV_WRITE_PATH. The name box drops invalid file-name characters as the user types. Save,
' by button or F12, runs FncCheckFilePath, which builds the full path and asks before overwriting;
' on success it sets mblnOutFlag and closes. Cancel, by button or F1, clears both outputs. The
' caller reads mblnOutFlag and mstrOutFileName after the form closes.
Option Strict On

Imports System.IO

Public Class FrmMK0391_定義保存

    ''' <summary>外に返す処理判定フラグ</summary>
    Public mblnOutFlag As Boolean
    ''' <summary>外に渡すファイル名</summary>
    Public mstrOutFileName As String

    Private Sub FrmMK0391_定義保存_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The "\\tsclient\" prefix is removed for display only; FncCheckFilePath combines the name
        ' with gstrIniCSV_WRITE_PATH itself, not with this text.
        Me.txtSaveDir.Text = Replace(gstrIniCSV_WRITE_PATH, "\\tsclient\", "")
        Me.txtSaveFileName.Text = "MK0391_仕入CSV取込.Xml"
        Me.txtFileType.Text = "MK0391*.XML"
    End Sub

    Private Sub FrmMK0391_定義保存_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.txtSaveFileName.Focus()
        Me.txtSaveFileName.SelectAll()
    End Sub

    Private Sub FrmMK0391_定義保存_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            Case Keys.F1    '戻る
                If Me.cmdExit.Visible = True Then

                    'キャンセルボタンの処理
                    Me.mblnOutFlag = False
                    Me.mstrOutFileName = ""

                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                End If

            Case Keys.F12   '保存
                If Me.cmdSave.Visible = True Then

                    '保存ボタンの処理
                    If FncCheckFilePath() = True Then
                        Me.mblnOutFlag = True

                        ' DialogResult is not set on this path, so success is signalled only by
                        ' mblnOutFlag.
                        Me.Close()
                    End If
                Else
                    'フォーカス設定
                    Me.txtSaveFileName.Focus()
                    Me.txtSaveFileName.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtSaveFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaveFileName.TextChanged

        'ファイル名に使用できない文字が含まれていたら除く
        Dim fileNameInvalidChars As Char() = Path.GetInvalidFileNameChars()
        '無効な文字が含まれているか調べる
        If 0 <= Me.txtSaveFileName.Text.IndexOfAny(fileNameInvalidChars) Then
            Dim txt As String = Me.txtSaveFileName.Text

            '無効な文字を取り除く
            For Each c As Char In fileNameInvalidChars
                ' Every invalid character is removed, so "a:b?.xml" becomes "ab.xml".
                txt = txt.Replace(c, "")
            Next c
            ' Assigning Text raises TextChanged again, but that pass finds no invalid character
            ' and stops.
            Me.txtSaveFileName.Text = txt

            'カーソルを末尾に移動
            Me.txtSaveFileName.Focus()
            ' Replacing Text moves the caret to the start, so it is put back at the end for
            ' further typing.
            Me.txtSaveFileName.SelectionStart = Me.txtSaveFileName.TextLength
        End If
    End Sub

    Private Sub cmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        'キャンセルボタンの処理
        Me.mblnOutFlag = False
        Me.mstrOutFileName = ""

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmdSave_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        If Me.cmdSave.Visible = True Then

            '保存ボタンの処理
            If FncCheckFilePath() = True Then
                Me.mblnOutFlag = True

                Me.Close()
            End If
        Else
            'フォーカス設定
            Me.txtSaveFileName.Focus()
            Me.txtSaveFileName.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Returns False for a blank name without changing mstrOutFileName; otherwise mstrOutFileName
    ''' holds the full path even if overwrite is refused.
    ''' </summary>
    Private Function FncCheckFilePath() As Boolean

        Dim rtnBlnFlg As Boolean = False

        If Me.txtSaveFileName.Text.Trim() = "" Then Return False
        Me.mstrOutFileName = IO.Path.Combine(gstrIniCSV_WRITE_PATH, Me.txtSaveFileName.Text)
        ' The check ignores case, so "a.XML" is kept, while "a.txt" becomes "a.txt.xml".
        If System.IO.Path.GetExtension(Me.mstrOutFileName).ToUpper().Equals(".XML") = False Then
            Me.mstrOutFileName += ".xml"
        End If

        If System.IO.File.Exists(Me.mstrOutFileName) = True Then

            ' Button2 (No) is the default, so pressing Enter does not overwrite.
            If MessageBox.Show("このファイルは既に存在します。" & vbCrLf & vbCrLf & _
                               "上書きしますか？", _
                               "定義ファイル保存", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = _
                                System.Windows.Forms.DialogResult.Yes Then

                rtnBlnFlg = True
            Else
                rtnBlnFlg = False
            End If
        Else
            rtnBlnFlg = True
        End If

        Return rtnBlnFlg
    End Function

End Class
