''' <summary>
''' Checks that the execution needs target stores. Shift+F5 opens a settings dialog whose F5 opens a
''' store chooser, and the checked stores land in gintTenpo from index 1; F10 and F12 then write one
''' row to sitzt. With no stores, F12 stops with a message and writes nothing. Both tests first
''' rewrite the Xml処理日付 definition and write one good line.
''' </summary>
Public Class SettingsTests

    Private Shared Sub DefinitionWithoutProcessDate()
        NewSession()
        ReadTests.EditDefinition("Xml処理日付", "Dummy,処理日付,0000,002,00001,001,0001,0008,1,")
        WriteCsv(ReadTests.ReadFile(), ReadTests.HEAD, ReadTests.Line(1, 20261201, 1, 1, 4901234567894, 1, 100))
    End Sub

    <Fact>
    Public Sub ShiftF5_TargetStoresLetTheExecutionRun()
        DefinitionWithoutProcessDate()
        Answer("mfrm店舗選択", Sub(frm)
                               Dim clb As CheckedListBox = Ctl(Of CheckedListBox)(frm, "clbTenpo")
                               ' Items 0 and 2 show as stores 1 and 3.
                               clb.SetItemChecked(0, True)
                               clb.SetItemChecked(2, True)
                               Press(frm, Keys.F1)
                           End Sub)
        Answer("FrmMK0391_設定", Sub(frm)
                                 Press(frm, Keys.F5)
                                 Assert.Equal("1 3 ", Ctl(Of Label)(frm, "lblTenpo").Text)
                                 Press(frm, Keys.F1)
                             End Sub)
        Run(Sub(frm)
                PressShift(frm, Keys.F5)
                Press(frm, Keys.F10)
                Press(frm, Keys.F12)
            End Sub)
        Assert.Equal({"実行処理を終了しました。"}, Messages)
        Assert.Equal({1, 3}, gintTenpo.Skip(1))
        Assert.Equal(1L, Scalar("SELECT count(*) FROM sitzt"))
    End Sub

    <Fact>
    Public Sub F12_WithoutTargetStoresStops()
        DefinitionWithoutProcessDate()
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Press(frm, Keys.F12)
            End Sub)
        Assert.Equal({"対象店舗が設定されていません。"}, Messages)
        ' The stop leaves sitzt empty.
        Assert.Equal(0L, Scalar("SELECT count(*) FROM sitzt"))
    End Sub

End Class
