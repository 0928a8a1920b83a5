''' <summary>
''' Drives F11, which looks in the READ_FILE folder. With several files it opens a chooser listing
''' them, and the file chosen there fills the read file box; with none it shows a message and leaves
''' the box alone. Two queued chooser answers serve the two F11 presses in order. The F10 read at
''' the end proves that the last file chosen is the one read.
''' </summary>
Public Class SearchTests

    <Fact>
    Public Sub F11_SeveralFiles_ChooserTakesTheChosenFile()
        NewSession()
        Dim strB As String = WriteCsv(Path.Combine(DataDir("READ_FILE"), "b.csv"), ReadTests.HEAD, ReadTests.Line(1, 20261201, 1, 1, 4901234567894, 1, 100))
        ' A.CSV has only the header and b.csv has one good line, so the OK count of 1 after F10
        ' shows that b.csv was read.
        WriteCsv(Path.Combine(DataDir("READ_FILE"), "A.CSV"), ReadTests.HEAD)
        Answer("FrmMK0391_選択", Sub(frm)
                                   Dim dgv As DataGridView = Ctl(Of DataGridView)(frm, "dgvBody")
                                   Assert.Equal({"A.CSV", "b.csv"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("NM").Value)))
                                   ' The first row, A.CSV, is current when F12 accepts.
                                   dgv.CurrentCell = dgv.Rows(0).Cells(0)
                                   Press(frm, Keys.F12)
                               End Sub)
        ' A click on a name chooses nothing; a click on the 選択 button of its row chooses the file.
        Answer("FrmMK0391_選択", Sub(frm)
                                   ClickCell(Ctl(Of DataGridView)(frm, "dgvBody"), 0, 0)
                                   Assert.False(CType(frm, FrmMK0391_選択).mblnOutFlag)
                                   ' Column 1 of row 1 is the 選択 button for b.csv.
                                   ClickCell(Ctl(Of DataGridView)(frm, "dgvBody"), 1, 1)
                                   Assert.True(CType(frm, FrmMK0391_選択).mblnOutFlag)
                               End Sub)
        Run(Sub(frm)
                Press(frm, Keys.F11)
                Assert.EndsWith("A.CSV", Ctl(Of TextBox)(frm, "txtRead_File").Text)
                Press(frm, Keys.F11)
                Assert.Equal(strB, Ctl(Of TextBox)(frm, "txtRead_File").Text)
                Press(frm, Keys.F10)
                Assert.Equal("1", Ctl(Of Label)(frm, "OkCountLabel").Text)
            End Sub)
    End Sub

    ''' <summary>A left click near the left edge of a cell of the grid, on its text or button.</summary>
    Private Shared Sub ClickCell(ByVal dgv As DataGridView, ByVal intCol As Integer, ByVal intRow As Integer)
        Dim rct As Drawing.Rectangle = dgv.GetCellDisplayRectangle(intCol, intRow, False)
        ' The point is 6 pixels in from the left edge, at mid height: a cell at X 100, Y 40,
        ' height 22 gives (106, 51).
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rct.X + 6, rct.Y + rct.Height \ 2, 0)
        ' Calls the protected handlers in the order a real click raises them.
        For Each strName As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, {e})
        Next
    End Sub

    <Fact>
    Public Sub F11_EmptyFolder_MessageAndReadFileUnchanged()
        NewSession()
        Directory.CreateDirectory(DataDir("READ_FILE"))
        Run(Sub(frm)
                Press(frm, Keys.F11)
                ' The box keeps the default path it started with.
                Assert.Equal(Path.Combine(DataDir("READ_FILE"), "SIIRE.CSV"), Ctl(Of TextBox)(frm, "txtRead_File").Text)
            End Sub)
        Assert.Equal({"取込ファイルがありません。"}, Messages)
    End Sub

End Class
