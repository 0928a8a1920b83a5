Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization

''' <summary>
''' Import definition screen. Shows every definition line of mXml画面定義 split at its commas under the
''' column names of Xml名称; unless gblnRead_only, the cells can be changed and saved (F12) into the
''' file chosen in FrmMK0391_定義保存, after which the main form takes the saved definition.
''' </summary>
Public Class FrmMK0391_変更

    ''' <summary>表示・変更する取込定義</summary>
    Public mXml画面定義 As CsvImportForm.XmlData = New CsvImportForm.XmlData
    ''' <summary>True: 確認のみ</summary>
    Public gblnRead_only As Boolean
    ''' <summary>True: 保存した</summary>
    Public gblnSetFlag As Boolean

    Private Sub FrmMK0391_変更_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strName() As String
        Dim i As Integer

        ' The editor opened by F9 gets no copy, so it shows the definition the main form holds.
        If mXml画面定義.Xml名称 Is Nothing Then
            mXml画面定義 = Application.OpenForms.OfType(Of CsvImportForm)().First().mXml画面定義
        End If

        gblnSetFlag = False
        If gblnRead_only = True Then
            lblTITLE.Text = "取込定義確認"
        Else
            lblTITLE.Text = "取込定義変更"
        End If

        '列(Xml名称の列名)
        strName = Split(mXml画面定義.Xml名称, ",")
        dgvBody.Columns.Clear()
        dgvBody.Columns.Add("ITEM", "項目")
        dgvBody.Columns("ITEM").ReadOnly = True
        dgvBody.Columns("ITEM").Width = 110
        For i = 0 To 8
            dgvBody.Columns.Add("C" & i, strName(i).Trim)
            dgvBody.Columns("C" & i).Width = If(i < 2, 200, 52)
            dgvBody.Columns("C" & i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '行(定義行)
        For Each fld As FieldInfo In GetType(CsvImportForm.XmlData).GetFields()
            If Array.IndexOf(New String() {"Xml名称", "Xml帳票ヘッダーA", "Xmlプリンター"}, fld.Name) < 0 Then
                Dim strCell() As String = Split(CStr(fld.GetValue(mXml画面定義)), ",")
                Dim objRow(9) As Object
                objRow(0) = fld.Name.Substring(3)
                For i = 0 To 8
                    objRow(i + 1) = If(i < strCell.Length, strCell(i), "")
                Next
                dgvBody.Rows(dgvBody.Rows.Add(objRow)).Tag = fld
            End If
        Next
        txtHeader.Text = mXml画面定義.Xml帳票ヘッダーA
        txtPrinter.Text = mXml画面定義.Xmlプリンター

        dgvBody.ReadOnly = gblnRead_only
        txtHeader.ReadOnly = gblnRead_only
        txtPrinter.ReadOnly = gblnRead_only
        cmdSave.Visible = Not gblnRead_only
    End Sub

    Private Sub FrmMK0391_変更_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1    '戻る
                Me.Close()
            Case Keys.F12   '保存
                If cmdSave.Visible = True Then
                    Call subSave()
                End If
        End Select
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Call subSave()
    End Sub

    '画面の内容を定義ファイルへ保存し、メイン画面に反映する
    Private Sub subSave()
        Dim objData As ValueType = mXml画面定義  ' ValueType: an Object variable would be copied on each call
        Dim objForm As New FrmMK0391_定義保存
        Dim Sw As StreamWriter
        Dim frmMain As CsvImportForm

        dgvBody.EndEdit()
        For Each row As DataGridViewRow In dgvBody.Rows
            Dim strLine As String = ""
            For i As Integer = 1 To 9
                strLine = strLine & CStr(row.Cells(i).Value) & ","
            Next
            CType(row.Tag, FieldInfo).SetValue(objData, strLine)
        Next
        mXml画面定義 = CType(objData, CsvImportForm.XmlData)
        mXml画面定義.Xml帳票ヘッダーA = txtHeader.Text
        mXml画面定義.Xmlプリンター = txtPrinter.Text

        objForm.ShowDialog()
        If objForm.mblnOutFlag = False Then
            Exit Sub
        End If

        Sw = New StreamWriter(objForm.mstrOutFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Dim serializer As New XmlSerializer(GetType(CsvImportForm.XmlData))
        serializer.Serialize(Sw, mXml画面定義)
        Sw.Close()
        gblnSetFlag = True

        frmMain = Application.OpenForms.OfType(Of CsvImportForm)().First()
        frmMain.mXml画面定義 = mXml画面定義
        frmMain.subXml_to_項目Data()

        Me.Close()
    End Sub

End Class
