''' <summary>
''' Tests the definition dialogs that the main form opens: Shift+F9 opens the definition editor as
''' editable, and its F12 leads to a save-name dialog, while plain F9 opens the same editor
''' read-only. Each Answer callback is registered before Run, names a dialog form, and acts on that
''' dialog once the main form opens it. The asserts after Run check the label, the item table and
''' the XML file that result.
''' </summary>
Public Class DefinitionTests

    ''' <summary>
    ''' Finds the grid row whose ITEM cell equals strItem. First throws if no row matches, so a
    ''' renamed item fails the test here rather than at an assert.
    ''' </summary>
    Private Shared Function Row(ByVal frm As Form, ByVal strItem As String) As DataGridViewRow
        Return Ctl(Of DataGridView)(frm, "dgvBody").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("ITEM").Value) = strItem)
    End Function

    <Fact>
    Public Sub ShiftF9_ChangeAndSave()
        NewSession()
        ' Store takes column 003 in C3. The type row gets a name in C1 and 0001 in C2. F12 then
        ' accepts the edit and leads on to the save dialog answered next.
        Answer("FrmMK0391_変更", Sub(frm)
                                  Row(frm, "店舗").Cells("C3").Value = "003"
                                  Row(frm, "種別").Cells("C1").Value = "テスト種別"
                                  Row(frm, "種別").Cells("C2").Value = "0001"
                                  Press(frm, Keys.F12)
                              End Sub)
        ' The name typed here becomes the file name DATA/新定義.xml that is read back below.
        Answer("FrmMK0391_定義保存", Sub(frm)
                                    Ctl(Of TextBox)(frm, "txtSaveFileName").Text = "新定義"
                                    Press(frm, Keys.F12)
                                End Sub)
        Run(Sub(frm)
                PressShift(frm, Keys.F9)
                Assert.Equal("ファイル種別の行があります。種別は : テスト種別 :です。 ", Ctl(Of Label)(frm, "lbl種別").Text)
            End Sub)
        ' The 003 entered for 店舗 is expected to show as column 3 in gudt項目Data(3) once the dialog
        ' has closed.
        Assert.Equal(3, gudt項目Data(3).intColam)
        ' The definition is written in Shift_JIS, so it is read back with the same encoding to
        ' compare the Japanese text.
        Dim strXml As String = File.ReadAllText(Path.Combine(Work, "DATA", "新定義.xml"), Text.Encoding.GetEncoding("Shift_JIS"))
        ' 0001 is the C2 value the store row already had, followed by the new 003.
        Assert.Contains("店舗,0001,003,", strXml)
        Assert.Contains("<Xml種別>Dummy,テスト種別,0001,", strXml)
    End Sub

    <Fact>
    Public Sub F9_ReadOnlyCannotSave()
        NewSession()
        ' Opened with plain F9, the editor shows the default title, blocks editing and hides the
        ' save button. F12 must leave it open, and only F1 closes it.
        Answer("FrmMK0391_変更", Sub(frm)
                                  Assert.Equal("仕入ＣＳＶ取込処理", CStr(Row(frm, "タイトル").Cells("C1").Value).Trim)
                                  Assert.True(Ctl(Of DataGridView)(frm, "dgvBody").ReadOnly)
                                  Assert.False(Ctl(Of Button)(frm, "cmdSave").Visible)
                                  Press(frm, Keys.F12)
                                  Assert.True(frm.Visible)
                                  Press(frm, Keys.F1)
                              End Sub)
        Run(Sub(frm) Press(frm, Keys.F9))
        ' Nothing may be saved from the read-only editor, so DATA holds no XML file at all.
        Assert.Empty(Directory.GetFiles(Path.Combine(Work, "DATA"), "*.xml"))
    End Sub

End Class
