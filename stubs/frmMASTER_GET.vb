' Stand-in for the maker's master picker (frmMASTER_GET): lists master mintInMaster (14 = operators) of a company.
Imports Npgsql

Namespace frmMASTER_GET
    ''' <summary>
    ''' In this stub, only mintInMaster 14 fills the grid, listing the operators of mintInKaisya
    ''' from table tanto; any other value leaves the grid empty. Enter, F12, the select button or a
    ''' double-click puts the current row's first cell in mlngOutCD and sets mblnOutFlag. F1, Escape
    ''' or the exit button close the form with mblnOutFlag False.
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits Form

        Public mobjCmn As clsCommDB.mclsCommDB
        Public mcnnMate As NpgsqlConnection
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long

        Friend WithEvents dgvList As New DataGridView
        Private WithEvents cmdSelect As New Button With {.Text = "F12 選択"}
        Private WithEvents cmdExit As New Button With {.Text = "F1 戻る"}

        Public Sub New()
            Me.Text = "マスタ選択"
            Me.ClientSize = New Size(420, 460)
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterParent
            dgvList.Name = "dgvList"
            dgvList.SetBounds(8, 8, 404, 396)
            dgvList.ReadOnly = True
            dgvList.AllowUserToAddRows = False
            dgvList.RowHeadersVisible = False
            dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            cmdExit.SetBounds(8, 414, 100, 36)
            cmdSelect.SetBounds(312, 414, 100, 36)
            cmdExit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            cmdSelect.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.Controls.AddRange(New Control() {dgvList, cmdExit, cmdSelect})
        End Sub

        Private Sub mfrmMASTER_GET_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            mblnOutFlag = False
            Select Case mintInMaster
                Case 14
                    Me.Text = "担当者選択"
                    dgvList.DataSource = Query(mcnnMate, "SELECT cd AS ""コード"", name AS ""名称"" FROM tanto WHERE kaisya = @p0 ORDER BY cd", mintInKaisya)
            End Select
        End Sub

        Private Sub mfrmMASTER_GET_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter, Keys.F12
                    e.Handled = True
                    subSelect()
                Case Keys.F1, Keys.Escape
                    Me.Close()
            End Select
        End Sub

        Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelect.Click
            subSelect()
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            subSelect()
        End Sub

        Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            Me.Close()
        End Sub

        Private Sub subSelect()
            If dgvList.CurrentRow Is Nothing Then Return
            mlngOutCD = CLng(dgvList.CurrentRow.Cells(0).Value)
            mblnOutFlag = True
            Me.Close()
        End Sub
    End Class
End Namespace
