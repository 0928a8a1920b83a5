' Stand-in for the maker's store selection (frm店舗選択): the company's stores with check boxes.
Imports Npgsql

Namespace frm店舗選択
    ''' <summary>
    ''' In this stub, Load reads the stores of the company named in gobjcommDB's settings into
    ''' mudtTENPO_SET and mintTenpo_Max. Shown lists them under the title mstr名称, with each blnTSEL
    ''' as its check mark, and every check change is written back to blnTSEL. F5 and F6, or their
    ''' buttons, set or clear every store, so the choices live in mudtTENPO_SET.
    ''' </summary>
    Public Class mfrm店舗選択
        Inherits Form

        Public Structure TENPO_SET
            Dim intCd As Integer
            Dim strName As String
            Dim blnTSEL As Boolean
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public gobjcommDB As clsCommDB.mclsCommDB
        Public mstr名称 As String
        ''' <summary>Number of stores listed (0 until the list has been shown once)</summary>
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET() As TENPO_SET = New TENPO_SET() {}

        Friend WithEvents clbTenpo As New CheckedListBox With {.CheckOnClick = True}
        Private ReadOnly lblTitle As New Label With {.BackColor = Color.Blue, .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter}
        Private WithEvents cmdExit As New Button With {.Text = "F1 戻る"}
        Private WithEvents cmdAll As New Button With {.Text = "F5 全選択"}
        Private WithEvents cmdNone As New Button With {.Text = "F6 全解除"}

        Public Sub New()
            Me.Text = "店舗選択"
            Me.ClientSize = New Size(360, 420)
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterParent
            lblTitle.SetBounds(8, 8, 344, 28)
            clbTenpo.Name = "clbTenpo"
            clbTenpo.SetBounds(8, 44, 344, 320)
            cmdExit.SetBounds(8, 374, 100, 36)
            cmdAll.SetBounds(144, 374, 100, 36)
            cmdNone.SetBounds(252, 374, 100, 36)
            Me.Controls.AddRange(New Control() {lblTitle, clbTenpo, cmdExit, cmdAll, cmdNone})
        End Sub

        Private Sub mfrm店舗選択_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            Dim dtb As DataTable = Query(mcnnMate, "SELECT cd, name FROM tenpo WHERE kaisya = @p0 ORDER BY cd",
                                         CInt(Val(gobjcommDB.Xml初期設定.Xml会社)))
            ReDim mudtTENPO_SET(dtb.Rows.Count - 1)
            For i As Integer = 0 To dtb.Rows.Count - 1
                mudtTENPO_SET(i).intCd = CInt(dtb.Rows(i)("cd"))
                mudtTENPO_SET(i).strName = CStr(dtb.Rows(i)("name"))
            Next
            mintTenpo_Max = dtb.Rows.Count
        End Sub

        Private Sub mfrm店舗選択_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            lblTitle.Text = mstr名称
            clbTenpo.Items.Clear()
            For i As Integer = 0 To mintTenpo_Max - 1
                clbTenpo.Items.Add(Format(mudtTENPO_SET(i).intCd, "00000") & " " & mudtTENPO_SET(i).strName, mudtTENPO_SET(i).blnTSEL)
            Next
        End Sub

        Private Sub clbTenpo_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbTenpo.ItemCheck
            mudtTENPO_SET(e.Index).blnTSEL = (e.NewValue = CheckState.Checked)
        End Sub

        ''' <summary>Clears every choice.</summary>
        Public Sub subProc_Ｇ全解除()
            subSetAll(False)
        End Sub

        Private Sub subSetAll(ByVal blnOn As Boolean)
            For i As Integer = 0 To mudtTENPO_SET.Length - 1
                mudtTENPO_SET(i).blnTSEL = blnOn
                If i < clbTenpo.Items.Count Then clbTenpo.SetItemChecked(i, blnOn)
            Next
        End Sub

        Private Sub mfrm店舗選択_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.F1, Keys.Escape : Me.Close()
                Case Keys.F5 : subSetAll(True)
                Case Keys.F6 : subSetAll(False)
            End Select
        End Sub

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            Me.Close()
        End Sub

        Private Sub cmdAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAll.Click
            subSetAll(True)
        End Sub

        Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
            subSetAll(False)
        End Sub
    End Class
End Namespace
