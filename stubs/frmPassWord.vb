' Stand-in for the maker's password dialog (frmPassWord): a numeric entry returned in mintPassWord.
Namespace frmPassWord
    ''' <summary>
    ''' In this stub, typing accepts digits only. Enter or F12 stores Val of the entry as
    ''' mintPassWord, Escape or F1 leave it 0, and both close the form.
    ''' </summary>
    Public Class mfrmPassWord
        Inherits Form

        Public mintPassWord As Integer
        Friend WithEvents txtPassWord As New TextBox With {.PasswordChar = "*"c, .MaxLength = 9}

        Public Sub New()
            Me.Text = "パスワード入力"
            Me.ClientSize = New Size(300, 90)
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterParent
            Dim lbl As New Label With {.Text = "パスワード (Enter 確定 / Esc 戻る)", .Bounds = New Rectangle(12, 10, 280, 20)}
            txtPassWord.Name = "txtPassWord"
            txtPassWord.SetBounds(12, 40, 276, 24)
            Me.Controls.AddRange(New Control() {lbl, txtPassWord})
        End Sub

        Private Sub mfrmPassWord_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            mintPassWord = 0
            txtPassWord.Text = ""
            txtPassWord.Focus()
        End Sub

        Private Sub txtPassWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPassWord.KeyPress
            ' Digits only.
            If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub mfrmPassWord_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter, Keys.F12
                    e.Handled = True
                    mintPassWord = CInt(Val(txtPassWord.Text))
                    Me.Close()
                Case Keys.Escape, Keys.F1
                    mintPassWord = 0
                    Me.Close()
            End Select
        End Sub
    End Class
End Namespace
