''' <summary>
''' Settings screen: the target stores of the execution, chosen through the shared store selection
''' gFrm店舗選択 (read by Fnc実行処理).
''' </summary>
Public Class FrmMK0391_設定

    ''' <summary>
    ''' Runs on Shown as well as after each selection, so the label reflects stores already chosen
    ''' in the shared gFrm店舗選択 before this form opened.
    ''' </summary>
    Private Sub FrmMK0391_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call subTenpo_Disp()
    End Sub

    Private Sub FrmMK0391_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1    '戻る
                Me.Close()
            Case Keys.F5    '店舗選択
                Call subTenpo_Select()
        End Select
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdTenpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTenpo.Click
        Call subTenpo_Select()
    End Sub

    ''' <summary>
    ''' The label is rebuilt after the modal dialog closes, however it was closed, so it always
    ''' reflects the selection the dialog now holds.
    ''' </summary>
    Private Sub subTenpo_Select()
        gFrm店舗選択.ShowDialog()
        Call subTenpo_Disp()
    End Sub

    '選択された店舗コードの表示
    Private Sub subTenpo_Disp()
        Dim strTenpo As String = ""
        Dim intTenpo As Integer

        ' Only flagged entries are listed, as codes followed by a space: stores 1 and 12 selected
        ' give "1 12 ", and none selected shows 未設定.
        For intTenpo = 0 To gFrm店舗選択.mintTenpo_Max - 1
            If gFrm店舗選択.mudtTENPO_SET(intTenpo).blnTSEL = True Then
                strTenpo = strTenpo & Format(gFrm店舗選択.mudtTENPO_SET(intTenpo).intCd, "#0") & " "
            End If
        Next
        If strTenpo = "" Then
            lblTenpo.Text = "未設定"
        Else
            lblTenpo.Text = strTenpo
        End If
    End Sub

End Class
