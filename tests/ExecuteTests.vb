Imports System.Diagnostics

''' <summary>
''' Tests the F12 run that writes the lines read by F10 into slip headers (sitzt) and slip lines
''' (sitzm). They check the OK and NG files, what happens to the source file, and the command-line
''' auto run.
''' </summary>
Public Class ExecuteTests

    ''' <summary>
    ''' Import line with store 1 and date 20261201 fixed, for slips that should pass the checks.
    ''' </summary>
    Private Shared Function Line(ByVal intDenp As Integer, ByVal intGyo As Integer, ByVal lngJAN As Long, ByVal decKosu As Decimal, ByVal decDkin As Decimal,
                                 Optional ByVal intBumon As Integer = 10) As String
        Return ReadTests.Line(1, 20261201, intDenp, intGyo, lngJAN, decKosu, decDkin, intBumon)
    End Function

    ''' <summary>
    ''' Slip 5001 has a taxed line of 3 × 100 and a line of 2 × 80 in department 30. Slip 5002 has a
    ''' good line of 1 × 200, plus a line for store 9 that fails the store check.
    ''' </summary>
    Private Shared Sub TwoSlipsAndABadLine()
        WriteCsv(ReadTests.ReadFile(), ReadTests.HEAD,
                 Line(5001, 1, 4901234567894, 3, 100),
                 Line(5001, 2, 49123456, 2, 80, 30),
                 Line(5002, 1, 4912345678904, 1, 200),
                 ReadTests.Line(9, 20261201, 5002, 2, 4901234567894, 1, 100))
    End Sub

    <Fact>
    Public Sub F12_WritesSlipsOkNgFilesAndRemovesSource()
        NewSession()
        TwoSlipsAndABadLine()
        Run(Sub(frm)
                ' F10 must read and check the file before F12 can write it. The count of 3 is the
                ' three lines that passed, without the store-9 line.
                Press(frm, Keys.F10)
                Press(frm, Keys.F12)
                Assert.Equal("3", Ctl(Of Label)(frm, "lblTouroku_Co").Text)
            End Sub)
        Assert.Equal({"実行処理を終了しました。"}, Messages)
        Assert.Equal(2L, Scalar("SELECT count(*) FROM sitzt"))
        ' Traced values: the slip total 460 is 3 × 100 + 2 × 80 before tax. The taxed base is 300
        ' and the department-30 amount is 160.
        Assert.Equal("460.00/300.00/160.00/1", Scalar("SELECT tdkei || '/' || szei_taisyo_d || '/' || uzei_taisyo_d || '/' || tanto FROM sitzt WHERE denp = 5001"))
        ' The line totals include tax on the taxed line: 300 × 1.10 = 330. The department-30 line
        ' stays 2 × 80 = 160.
        Assert.Equal("1:330.00,2:160.00", Scalar("SELECT string_agg(m.gyo || ':' || m.dkeis, ',' ORDER BY m.gyo) FROM sitzm m JOIN sitzt t USING (kaisya, s_date, tenpo, kubn, siire, seq) WHERE t.denp = 5001"))
        Assert.Equal(200D, CDec(Scalar("SELECT tdkei FROM sitzt WHERE denp = 5002")))
        ' The OK file name carries the run date as yyyyMMdd and gets one line for each of the
        ' three lines that passed.
        Dim strOK() As String = File.ReadAllLines(Path.Combine(DataDir("READ_OK_FILE"), "OK_仕入File_" & Format(Now, "yyyyMMdd") & ".csv"))
        Assert.Equal(3, strOK.Length)
        ' Each OK line is 正常, the line number and two 8-digit fields, followed by the original
        ' import line.
        Assert.Matches("^正常,1,\d{8},\d{8},1,20261201,,5001,1,", strOK(0))
        ' The NG line gives the status, the data line number 4 and the error text, followed by the
        ' rejected line unchanged.
        Assert.Equal({"未処理エラー,4,店舗(9)," & ReadTests.Line(9, 20261201, 5002, 2, 4901234567894, 1, 100)},
                     File.ReadAllLines(Path.Combine(DataDir("READ_NG_FILE"), "NG_仕入File.csv")))
        ' After a successful run the source CSV is gone, so the next F10 cannot read it a second
        ' time.
        Assert.False(File.Exists(ReadTests.ReadFile()))
    End Sub

    <Fact>
    Public Sub F12_FailedSlipStopsTheRunAndKeepsTheSource()
        NewSession()
        TwoSlipsAndABadLine()
        ' A check constraint makes the insert of slip 5001 fail inside the database.
        Scalar("ALTER TABLE sitzt ADD CHECK (denp <> 5001)")
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F12)
            End Sub)
        Assert.Equal({"実行中にエラーが発生しました。"}, Messages)
        ' Not even slip 5002 is left in sitzt, so one failed slip leaves no slip of the run
        ' stored.
        Assert.Equal(0L, Scalar("SELECT count(*) FROM sitzt"))
        ' After a failed run the source file stays in place so the import can be repeated.
        Assert.True(File.Exists(ReadTests.ReadFile()))
    End Sub

    <Fact>
    Public Sub AutoRun_ReadsExecutesLogsAndCloses()
        NewSession()
        TwoSlipsAndABadLine()
        ' Runs the built program under mono with the argument 1, which the asserts below expect to
        ' read, execute, log and exit without a window being answered.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MK0391.exe") & """ 1") With {.UseShellExecute = False, .RedirectStandardError = True}
        Dim p As Process = Process.Start(psi)
        ' Standard error is read to the end before WaitForExit. Otherwise a child that fills the
        ' pipe buffer would block and the wait would time out.
        Dim strErr As String = p.StandardError.ReadToEnd()
        Assert.True(p.WaitForExit(60000))
        ' On a nonzero exit the captured standard error becomes the failure message.
        Assert.True(p.ExitCode = 0, strErr)
        ' Takes the first file in LOG and expects the start, end and auto-run end messages in it.
        Dim strLog As String = File.ReadAllText(Directory.GetFiles(Path.Combine(Work, "LOG"))(0))
        Assert.Contains("自動実行開始しました。", strLog)
        Assert.Contains("実行処理を終了しました。", strLog)
        Assert.Contains("自動実行終了しました。", strLog)
        Assert.Equal(2L, Scalar("SELECT count(*) FROM sitzt"))
    End Sub

    <Fact>
    Public Sub F12_BreaksSlipsAtTheLineLimitAndLine999()
        NewSession()
        ' Sets the slip line limit in systm to 2, so a slip of three lines has to be split.
        Scalar("UPDATE systm SET sidengyo = 2")
        WriteCsv(ReadTests.ReadFile(), ReadTests.HEAD,
                 ReadTests.Line(9, 20261201, 7000, 1, 4901234567894, 1, 100),
                 Line(7001, 1, 4901234567894, 1, 100), Line(7001, 2, 4901234567894, 1, 100), Line(7001, 3, 4901234567894, 1, 100),
                 Line(7002, 1, 4901234567894, 1, 100), Line(7002, 999, 4901234567894, 1, 100), Line(7002, 3, 4901234567894, 1, 100))
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F12)
            End Sub)
        Assert.Equal("7001:1,2|7001:3|7002:1,999|7002:3",
                     Scalar("SELECT string_agg(g, '|' ORDER BY seq) FROM (SELECT t.seq, t.denp || ':' || string_agg(m.gyo::text, ',' ORDER BY m.gyo) AS g " &
                            "FROM sitzt t JOIN sitzm m USING (kaisya, s_date, tenpo, kubn, siire, seq) GROUP BY t.seq, t.denp) x"))
    End Sub

End Class
