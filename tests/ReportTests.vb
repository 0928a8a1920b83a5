Imports PdfSharp.Pdf.IO

''' <summary>
''' Every test presses F10 before the report key, so the report works on the rows just read.
''' ReadWithErrors must run after NewSession, which creates the work folder.
''' </summary>
Public Class ReportTests

    ''' <summary>Read file with intErrors error lines (unknown store) and one good line.</summary>
    Private Shared Sub ReadWithErrors(ByVal intErrors As Integer)
        Dim lines As New List(Of String) From {ReadTests.HEAD, ReadTests.Line(1, 20261201, 1, 1, 4901234567894, 1, 100)}
        For i As Integer = 1 To intErrors
            ' Each error line names store 9, which the report flags as an error for that store;
            ' row i keeps the lines distinct.
            lines.Add(ReadTests.Line(9, 20261201, 2, i, 4901234567894, 1, 100))
        Next
        WriteCsv(ReadTests.ReadFile(), lines.ToArray)
    End Sub

    <Fact>
    Public Sub F8_WritesTheErrorCsv()
        NewSession()
        ReadWithErrors(2)
        Dim strOut As String = Path.Combine(Work, "err.csv")
        ' Queued before Run, so the save dialog that the report key opens is filled with this
        ' path.
        FileDialogAnswer(strOut)
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F8)
                Assert.Equal("ＣＳＶ書出しを終了しました。", Ctl(Of cntFkeyPanel.cntFkeyPanel)(frm, "CntFP").mcntFPstrMsg)
            End Sub)
        Assert.Equal({"仕入ＣＳＶ取込処理(MK0391)", "ライン,処理日,店舗,仕入先,伝票番号,行,商品,エラータイプ,",
                      "2,20261201,9,100,2,1,4901234567894,未処理エラー,,店舗(9),",
                      "3,20261201,9,100,2,2,4901234567894,未処理エラー,,店舗(9),"}, File.ReadAllLines(strOut))
        ' Writing the CSV also records its folder as the last write path.
        Assert.Equal(Work, gstrIniCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub F7_WritesThePdfPaged()
        NewSession()
        ' Forty error rows must spill onto a second page of the PDF.
        ReadWithErrors(40)
        Dim strOut As String = Path.Combine(Work, "err.pdf")
        FileDialogAnswer(strOut)
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F7)
            End Sub)
        Assert.Equal(2, PdfReader.Open(strOut, PdfDocumentOpenMode.Import).PageCount)
    End Sub

    <Fact>
    Public Sub F5_ShowsTheErrorRows()
        NewSession()
        ReadWithErrors(2)
        Answer("mFrmRptPrint", Sub(frm)
                                   Assert.Equal({2, 3}, Field(Of Integer())(frm, "mintRows"))
                                   Assert.Single(Field(Of FlowLayoutPanel)(frm, "_pnlView").Controls.OfType(Of PictureBox))
                                   Press(frm, Keys.F1)
                               End Sub)
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F5)
            End Sub)
    End Sub

    <Fact>
    Public Sub F6_PrintsOnTheStandInPrinter()
        NewSession()
        ReadWithErrors(2)
        Dim strDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Printing adds a file to the PDF folder in the user profile, so the count taken here is
        ' the baseline.
        Dim intBefore As Integer = If(Directory.Exists(strDir), Directory.GetFiles(strDir).Length, 0)
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F6)
                Assert.Equal("印刷を終了しました。", Ctl(Of cntFkeyPanel.cntFkeyPanel)(frm, "CntFP").mcntFPstrMsg)
            End Sub)
        ' The file may appear after printing returns, so this waits up to 50 × 200 ms, about ten
        ' seconds.
        For i As Integer = 1 To 50
            If Directory.Exists(strDir) AndAlso Directory.GetFiles(strDir).Length > intBefore Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.True(Directory.GetFiles(strDir).Length > intBefore)
    End Sub

End Class
