' A file-picker dialog: when first shown it rebuilds the grid's columns, sorts the shared path
' list gobjFileNameAry, and binds a table holding only the file-name part of each path. The caller
' reads mblnOutFlag and mstrOutFileName after the form closes. Cancel paths (F1, the exit button)
' set False, an empty name and DialogResult Cancel. Select paths (F12, the select button, a
' button-cell click, a content double-click) set True and the current row's name, leaving
' DialogResult untouched.
Option Strict Off
Option Explicit On 

Public Class FrmMK0391_選択

    '終了フラグ
    Public mblnOutFlag As Boolean
    '選択したファイル名のフルパス
    Public mstrOutFileName As String

    Private mDBTable As DataTable


    Private Sub FrmMK0391_選択_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me.dgvBody
            .AllowUserToResizeRows = False ''表の行のサイズを変えない
            .RowHeadersVisible = False   '行ヘッダを表示しない
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
        End With

    End Sub

    Private Sub FrmMK0391_選択_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim objAddCol As DataGridViewTextBoxColumn
        Dim objButtonColumn As DataGridViewButtonColumn
        Dim intColCnt As Integer

        Dim DBRow As DataRow

        objAddCol = New DataGridViewTextBoxColumn
        objButtonColumn = New DataGridViewButtonColumn


        '表示設定
        For intColCnt = dgvBody.Columns.Count - 1 To 0 Step -1
            dgvBody.Columns.RemoveAt(intColCnt)
        Next

        '列のプロパティ設定
        objAddCol.Name = "NM"
        ' DataPropertyName matches the table column added below, so binding fills this column
        ' instead of adding a second one.
        objAddCol.DataPropertyName = "NM"
        objAddCol.SortMode = DataGridViewColumnSortMode.Automatic
        objAddCol.Width = 339
        dgvBody.Columns.Insert(0, objAddCol)
        objAddCol.HeaderText = "ファイル名"
        objButtonColumn = Nothing

        objButtonColumn = New DataGridViewButtonColumn
        objButtonColumn.Width = 50
        objButtonColumn.HeaderText = "選択"
        objButtonColumn.Text = "選択"
        objButtonColumn.UseColumnTextForButtonValue = True
        ' The button column sits at index 1, the index dgvBody_CellContentClick tests for.
        dgvBody.Columns.Insert(1, objButtonColumn)

        'ファイル名が格納された配列を昇順ソート
        gobjFileNameAry.Sort()

        mDBTable = New DataTable
        mDBTable.Columns.Add("NM", GetType(String))
        Dim strSplitFile() As String
        Dim FilePath As String
        For Each FilePath In gobjFileNameAry
            ' The last backslash-separated piece is kept: "C:\data\a.csv" gives "a.csv", and a
            ' path with no backslash is kept whole.
            strSplitFile = Split(FilePath, "\")
            DBRow = mDBTable.NewRow
            DBRow("NM") = strSplitFile(strSplitFile.Length - 1)
            mDBTable.Rows.Add(DBRow)
        Next


        ' Ten or fewer rows get width 393, and eleven or more get 410.
        If mDBTable.Rows.Count < 11 Then
            dgvBody.Width = 393
        Else
            dgvBody.Width = 410
        End If

        ' Binding comes last, after the columns and rows are ready.
        dgvBody.DataSource = mDBTable

    End Sub

    Private Sub FrmMK0391_選択_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1    '戻る
                ' Function keys act only while the matching button is visible, so the keys mirror
                ' the buttons.
                If cmdExit.Visible = True Then
                    Me.mblnOutFlag = False
                    Me.mstrOutFileName = ""
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                End If
            Case System.Windows.Forms.Keys.F12    '選択
                If cmdSelect.Visible = True Then
                    Me.mblnOutFlag = True
                    Me.mstrOutFileName = dgvBody.CurrentRow.Cells("NM").Value.ToString
                    Me.Close()
                End If
        End Select

    End Sub

    Private Sub cmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.mblnOutFlag = False
        Me.mstrOutFileName = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSelect_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Me.mblnOutFlag = True
        Me.mstrOutFileName = dgvBody.CurrentRow.Cells("NM").Value.ToString
        Me.Close()
    End Sub

    Private Sub dgvBody_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentClick
        ' Only clicks on the button column select, and clicking name text does nothing.
        If e.ColumnIndex = 1 Then
            Me.mblnOutFlag = True
            Me.mstrOutFileName = dgvBody.CurrentRow.Cells("NM").Value.ToString
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A double-click on content in either column selects the current row.
    ''' </summary>
    Private Sub dgvBody_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentDoubleClick
        Me.mblnOutFlag = True
        Me.mstrOutFileName = dgvBody.CurrentRow.Cells("NM").Value.ToString
        Me.Close()
    End Sub


End Class
