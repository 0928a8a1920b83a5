''' <summary>
''' Tests the operator shown in the header: Shift+F1 opens the master picker (master 14), and some
''' operators then need a password dialog. An unknown operator in the settings opens the picker at
''' start. Answers for both dialogs are queued before Run in the order the dialogs appear, and the
''' tests check header cells 8 and 9 and glngIni担当者.
''' </summary>
Public Class OperatorTests

    ''' <summary>
    ''' Selects the picker row whose first cell holds lngCD and accepts it with F12. First throws
    ''' when the code is not listed.
    ''' </summary>
    Private Shared Sub Pick(ByVal lngCD As Long)
        Answer("mfrmMASTER_GET", Sub(frm)
                                     Dim dgv As DataGridView = Ctl(Of DataGridView)(frm, "dgvList")
                                     Dim row As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CLng(r.Cells(0).Value) = lngCD)
                                     dgv.CurrentCell = row.Cells(0)
                                     Press(frm, Keys.F12)
                                 End Sub)
    End Sub

    ''' <summary>
    ''' Types strPass into the password box and confirms it with Enter, so the dialog returns the
    ''' digits as a number.
    ''' </summary>
    Private Shared Sub PassWord(ByVal strPass As String)
        Answer("mfrmPassWord", Sub(frm)
                                   Ctl(Of TextBox)(frm, "txtPassWord").Text = strPass
                                   Press(frm, Keys.Enter)
                               End Sub)
    End Sub

    <Fact>
    Public Sub ShiftF1_PicksOperatorWithoutPassword()
        NewSession()
        ' Operator 3 is expected to be taken without a password dialog. The header shows the code
        ' as five digits, 00003.
        Pick(3)
        Run(Sub(frm)
                PressShift(frm, Keys.F1)
                Assert.Equal("00003", Header(frm, 8))
                Assert.Equal("鈴木一郎", Header(frm, 9))
            End Sub)
        Assert.Equal(3L, glngIni担当者)
    End Sub

    <Fact>
    Public Sub ShiftF1_PasswordWrongThenRight()
        NewSession()
        Pick(2)
        ' The first Shift+F1 picks operator 2 and gives the wrong password 9999. The picker then
        ' opens again and is closed with F1, so operator 1 stays.
        PassWord("9999")
        Answer("mfrmMASTER_GET", Sub(frm) Press(frm, Keys.F1))
        Pick(2)
        ' The second Shift+F1 picks operator 2 again, and 1234 is accepted.
        PassWord("1234")
        Run(Sub(frm)
                PressShift(frm, Keys.F1)
                ' After the failed password the only message is the refusal, and both the header
                ' and glngIni担当者 still show operator 1.
                Assert.Equal({"パスワードが違います。担当者入力できません"}, Messages)
                Assert.Equal("山田太郎", Header(frm, 9))
                Assert.Equal(1L, glngIni担当者)
                PressShift(frm, Keys.F1)
                Assert.Equal("佐藤花子", Header(frm, 9))
                Assert.Equal(2L, glngIni担当者)
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_UnknownOperatorOpensPicker()
        ' Operator 77 is set in the settings but is not in the table. The picker therefore opens
        ' at start, and operator 3 chosen there is shown.
        NewSession("Xml担当者", "77")
        Pick(3)
        Run(Sub(frm) Assert.Equal("鈴木一郎", Header(frm, 9)))
    End Sub

End Class
