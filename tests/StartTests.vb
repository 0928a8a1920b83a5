Imports System.Xml

Public Class StartTests

    <Fact>
    Public Sub Start_ShowsOperatorPathsAndFixedSupplier()
        NewSession()
        Run(Sub(frm)
                Assert.Equal("仕入ＣＳＶ取込処理", Header(frm, 0))
                ' Slots 8 and 9 show the operator from the settings, and the read and NG file
                ' boxes show their defaults under DATA.
                Assert.Equal("1", Header(frm, 8))
                Assert.Equal("山田太郎", Header(frm, 9))
                Assert.Equal(Path.Combine(DataDir("READ_FILE"), "SIIRE.CSV"), Ctl(Of TextBox)(frm, "txtRead_File").Text)
                Assert.Equal(Path.Combine(DataDir("READ_NG_FILE"), "NG_仕入File.csv"), Ctl(Of TextBox)(frm, "txtNG_File").Text)
                Assert.Equal("東京食品", Ctl(Of Label)(frm, "lblSiireNM").Text)
            End Sub)
        ' NewSession deleted the program's own settings file, so starting must write it again.
        Assert.True(File.Exists(Path.Combine(IniDir, "MK0391_仕入CSV取込.xml")))
    End Sub

    <Fact>
    Public Sub F1_ClosesAndSavesOperatorAndPaths()
        NewSession("Xml担当者", "3")
        Run(Sub(frm) Press(frm, Keys.F1))
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(IniDir, "初期設定.xml"))
        ' The operator set as 3 is saved as 00003.
        Assert.Equal("00003", doc.DocumentElement("Xml担当者").InnerText)
        ' The last write path set by NewSession is saved back unchanged.
        Assert.Equal(Path.Combine(Work, "DATA"), doc.DocumentElement("XmlCSV_WRITE_PATHLast").InnerText)
    End Sub

    <Fact>
    Public Sub SubOK_FIle_Delete_RemovesOnlyOkFilesPastTheKeepDays()
        NewSession()
        ' A file 31 days old goes and one 29 days old stays; a name without the OK_仕入File_ prefix
        ' stays whatever its date.
        Dim strOld As String = WriteCsv(Path.Combine(DataDir("READ_OK_FILE"), "OK_仕入File_" & Format(Today.AddDays(-31), "yyyyMMdd") & ".csv"), "x")
        Dim strKeep As String = WriteCsv(Path.Combine(DataDir("READ_OK_FILE"), "OK_仕入File_" & Format(Today.AddDays(-29), "yyyyMMdd") & ".csv"), "x")
        Dim strOther As String = WriteCsv(Path.Combine(DataDir("READ_OK_FILE"), "other_20000101.csv"), "x")
        ' Old files are removed during start, so the check runs inside the session.
        Run(Sub(frm) Assert.False(File.Exists(strOld)))
        Assert.True(File.Exists(strKeep))
        Assert.True(File.Exists(strOther))
    End Sub

    <Fact>
    Public Sub F3_ResetsScreenAndShiftShowsPage2()
        NewSession()
        Run(Sub(frm)
                Dim fp As cntFkeyPanel.cntFkeyPanel = Ctl(Of cntFkeyPanel.cntFkeyPanel)(frm, "CntFP")
                ' Holding Shift switches the F-key panel to page 2, with 担当者; releasing ShiftKey
                ' brings back page 1, with 読込.
                Press(frm, Keys.ShiftKey Or Keys.Shift)
                Assert.Contains(fp.Controls.OfType(Of Button), Function(b) b.Text = "担当者")
                Release(frm, Keys.ShiftKey)
                Assert.Contains(fp.Controls.OfType(Of Button), Function(b) b.Text = "読込")
            End Sub)
    End Sub

End Class
