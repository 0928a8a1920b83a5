' Drives a CSV import screen. On first show it clears product flags, reads the screen definition
' and builds the read, OK and NG file paths from definition items 201 to 203. It then fills the
' header and function-key panels and loops until the header holds a positive staff code. The Fkey
' array holds the enabled state of key slots 1 to 24, and subFkey_Function pushes it to CntFP, so
' key changes are made in Fkey first. Key presses reach CntFP_cntFkey_Down, which opens reading,
' execution, error output, definition and settings actions. In auto-run mode the form reads,
' executes and closes itself, and closing writes the staff and last-used paths into the initial
' settings before shared objects are released.
Imports clsCommDB.mclsCommDB

Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    '上部   ****************************************************

    '下部 **************************************************

    'ヘッダー　***************************************************

    '初期処理　***********************************************************************
    '
    Private Sub FrmMK0391_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim ii As Integer

        ' Clears flags 0 to 80 of gobjSyohn.mbln有効, 81 entries, before the screen definition is
        ' read.
        For ii = 0 To 80
            gobjSyohn.mbln有効(ii) = False
        Next

        ' Keeps the command-line arguments returned by Command() in mstrCommand.
        mstrCommand = Command()

        ' Runs before the file-path loop below, which takes folders and names from gudt項目Data
        ' items 201 to 203.
        Call subXml_画面定義_Read()

        Dim strFILE_PATH As String = ""
        Dim strFILE_NAME As String = ""

        ' Item 201 gives the read file, 202 the OK file and 203 the NG file; each is a folder
        ' joined with the item's strName.
        For ii = 201 To 203

            ' With SYS_TYPE 1 only the last part of strDummy is kept, for example "a\b" keeps "b".
            ' It goes under the last-used write folder when gintIniCSV_WRITE_Last is 1, otherwise
            ' under the default write folder. Other system types use strDummy unchanged as the
            ' folder.
            If gobjCommDB.gintSYS_TYPE = 1 Then
                If gintIniCSV_WRITE_Last = 1 Then
                    strFILE_PATH = System.IO.Path.Combine(gstrIniCSV_WRITE_PATHLast, System.IO.Path.GetFileName(gudt項目Data(ii).strDummy))
                Else
                    strFILE_PATH = System.IO.Path.Combine(gstrIniCSV_WRITE_PATH, System.IO.Path.GetFileName(gudt項目Data(ii).strDummy))
                End If
            Else
                strFILE_PATH = gudt項目Data(ii).strDummy
            End If
            strFILE_NAME = System.IO.Path.Combine(strFILE_PATH, gudt項目Data(ii).strName)
            Select Case ii
                Case 201
                    gstrReadFile = strFILE_NAME
                Case 202
                    ' The OK file gets an underscore, the current date as eight yyyyMMdd digits
                    ' and ".csv", so each day has its own OK file; the NG file only gets ".csv".
                    gstrOKFile = strFILE_NAME & "_" & Format(Now, "yyyyMMdd") & ".csv"
                Case 203
                    gstrNGFile = strFILE_NAME & ".csv"
            End Select
        Next

        ' Both panels are initialised before their names, keys and colours are filled in below.
        Call CntHP.mcntHP_Init()
        Call CntFP.mcntFP_Init()

        ' The caption is the program ID followed by the header title in parentheses.
        Me.Text = gstrPGMID & "(" & gHeaderTitle & ")"

        ' Header slots 0 to 8 hold title, name and version, then label/value pairs for store,
        ' terminal and staff; "####0" prints the number without leading zeros.
        CntHP.mcntHP_NAME(0) = gHeaderTitle
        CntHP.mcntHP_NAME(1) = gstrIni名称
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

        Call CntHP.mcntHP_Disp()
        '－－－－－－－－－－－－－－－－
        'FunctionKey 初期化
        '－－－－－－－－－－－－－－－－
        '
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(1) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(1) = "F1"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(1) = "終了" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(1) = Color.LightCoral ' BackColor
        CntFP.mcntFPcolFColor(1) = Color.Black ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(3) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(3) = "F3"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(3) = "中止" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(3) = Color.LightPink ' BackColor
        CntFP.mcntFPcolFColor(3) = Color.Red ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(5) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(5) = "F5"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(5) = "ｴﾗｰ表示" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(5) = gcolBフリー ' BackColor
        CntFP.mcntFPcolFColor(5) = gcolFフリー ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(6) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(6) = "F6"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(6) = "ｴﾗｰ印字" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(6) = gcolB新規 ' BackColor
        CntFP.mcntFPcolFColor(6) = gcolF新規 ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(7) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(7) = "F7"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(7) = "ｴﾗｰＰＤＦ" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(7) = gcolB変更 ' BackColor
        CntFP.mcntFPcolFColor(7) = gcolF変更 ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(8) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(8) = "F8"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(8) = "ｴﾗｰＣＳＶ" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(8) = gcolB削除 ' BackColor
        CntFP.mcntFPcolFColor(8) = gcolF削除 ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(9) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(9) = "F9"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(9) = "定義確認" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(9) = gcolB印字 ' BackColor
        CntFP.mcntFPcolFColor(9) = gcolF印字 ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(10) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(10) = "F10"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(10) = "読込" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(10) = Color.LightGray  ' BackColor
        CntFP.mcntFPcolFColor(10) = Color.Black ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(11) = False  'Function KEY 有効・無効
        ' Slot 11 (search) is set disabled here, unlike the other slots configured in this block.
        CntFP.mcntFPstrL_NAME(11) = "F11"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(11) = "検索" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(11) = Color.LightGray  ' BackColor
        CntFP.mcntFPcolFColor(11) = Color.Black ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(12) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(12) = "F12"  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(12) = "実行" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(12) = Color.WhiteSmoke ' BackColor
        CntFP.mcntFPcolFColor(12) = Color.DarkGreen ' ForeColor
        '
        CntFP.mcntFPintF_FUNC(13) = True  'Function KEY 有効・無効
        ' Slots 13, 17 and 21 sit twelve above slots 1, 5 and 9 and carry the labels "F1 ", "F5 "
        ' and "F9 " with a trailing space. Page 2 of the panel is shown while Shift is held.
        CntFP.mcntFPstrL_NAME(13) = "F1 "  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(13) = "担当者" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(13) = Color.LightGray  ' BackColor
        CntFP.mcntFPcolFColor(13) = Color.Black ' ForeColor
        CntFP.mcntFPintF_FUNC(21) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(21) = "F9 "  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(21) = "定義変更" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(21) = Color.LightPink ' BackColor
        CntFP.mcntFPcolFColor(21) = Color.Red ' ForeColor
        CntFP.mcntFPintF_FUNC(17) = True  'Function KEY 有効・無効
        CntFP.mcntFPstrL_NAME(17) = "F5 "  'Button  LABEL NAME
        CntFP.mcntFPstrB_NAME(17) = "設定" 'FunctionKey ボタン設定
        CntFP.mcntFPcolBColor(17) = Color.LightGray  ' BackColor
        CntFP.mcntFPcolFColor(17) = Color.Black ' ForeColor

        ' Fkey keeps a copy of slots 1 to 24 so subFkey_Function can later push an edited set back
        ' to CntFP.
        For ii = 1 To 24
            Fkey(ii) = CntFP.mcntFPintF_FUNC(ii)
        Next ii
        Call CntFP.cntsubFP_Disp(1)

        Call sub画面初期化()
        Call SubOK_FIle_Delete()

        ' Clearing mblnChk_Cancel makes the next subTANTO_Get actually look the staff code up.
        mblnChk_Cancel = False

        ' False skips the password prompt. For an unknown code, subTANTO_Get opens the master
        ' picker through subHome_Key_Down.
        Call subTANTO_Get(False)
        '
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
        ' The staff slot is rewritten from glngIni担当者, which subTANTO_OK updates on success, and
        ' the lookup repeats until the slot holds a positive code.
        Do Until CLng(CntHP.mcntHP_NAME(8)) > 0
            Call subTANTO_Get(False)
        Loop
        '
        Call CntHP.mcntHP_Disp()

        Call SubDataTable_set()

        ' Line-insert type 1 survives only when items 9 and 10 both have intFlag 1; if either flag
        ' differs it is forced to 0.
        If gintInsert_Gyo_Type = 1 Then

            If gudt項目Data(9).intFlag = 1 Then
                If gudt項目Data(10).intFlag = 1 Then

                Else
                    gintInsert_Gyo_Type = 0
                End If
            Else
                gintInsert_Gyo_Type = 0
            End If

        End If

        ' Execution runs only after a successful read, and each failure goes to the error log.
        ' Close() at the end fires FormClosed, which stores the settings.
        If gblnAutoRun = True Then

            Call gobjCommDB.psbログ出力("自動実行開始しました。")

            If FncCSV読込処理() Then

                If Fnc実行処理() = True Then

                Else
                    Call gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "実行処理失敗しました。")
                End If

            Else
                Call gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "読込処理失敗しました。")
            End If

            Call gobjCommDB.psbログ出力("自動実行終了しました。")

            Close()
        End If

    End Sub
    '---------------------------------------------------------------------------------------------------------
    'Fkeyボタン画面初期化
    'Fkey 設定
    Private Sub subFkey_Function()

        Dim ii As Integer

        ' Copies the Fkey states into CntFP and redraws page 1, so callers change Fkey first and
        ' then call this.
        For ii = 1 To 24
            CntFP.mcntFPintF_FUNC(ii) = Fkey(ii)
        Next ii
        Call CntFP.cntsubFP_Disp(1)

    End Sub

    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the control that is active when the leave event fires in mconCONTROL.
        mconCONTROL = Me.ActiveControl

    End Sub

    '---------------------------------------------------------------------------------------------------------
    ' KeyDOWN
    Private Sub FrmMK0391_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Holding Shift shows page 2 of the key panel; KeyUp switches back to page 1.
        If e.KeyCode = Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(2)

        ElseIf e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then

            ' F1 to F24 follow each other in the Keys enumeration, so they give slots 1 to 24.
            Call CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)

        ElseIf e.KeyCode = Keys.Home Then

        End If

    End Sub

    Private Sub subForcus実行(ByVal intTabIndex As Integer)
        Select Case intTabIndex

        End Select
    End Sub

    Private Sub FrmMK0391_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(1)
        End If
        ' Every key-up on the form is marked handled, not only Shift.
        e.Handled = True
    End Sub
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
    End Sub
    ''' <summary>
    ''' Runs when CntFP raises cntFkey_Down. The cases use the same slot numbers configured in
    ''' Shown, such as 1 for close and 12 for execute.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Dim objFORM As mFrmRptPrint

        Select Case e

            Case 1  '終了
                '
                Call Me.Close()
            Case 3 '中止

                ' Cancel (slot 3) only reinitialises the screen through sub画面初期化.
                Call sub画面初期化()

            Case 5 'ｴﾗｰ表示
                ' Clears the panel message before the report form opens with print type 1.
                CntFP.mcntFPstrMsg = ""
                Call CntFP.cntsubFP_Disp(5)          'F情報表示

                objFORM = New mFrmRptPrint

                ' gintPrintType is set before each ShowDialog; slots 5, 6 and 7 use 1, 2 and 3.
                gintPrintType = 1
                objFORM.ShowDialog()
                objFORM = Nothing

            Case 6 'ｴﾗｰ印字
                objFORM = New mFrmRptPrint

                gintPrintType = 2
                With gobjCommDB
                    ' Message 24 is shown before printing and message 25 after it. Refresh
                    ' repaints the panel so the first message is visible while the modal dialog is
                    ' open.
                    If .FncGET_MSG(24, 24) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call CntFP.cntsubFP_Disp(5)          'F情報表示

                CntFP.Refresh()
                objFORM.ShowDialog()
                objFORM = Nothing

                With gobjCommDB
                    If .FncGET_MSG(25, 25) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call CntFP.cntsubFP_Disp(5)          'F情報表示

            Case 7 'ｴﾗｰＰＤＦ
                objFORM = New mFrmRptPrint

                With gobjCommDB
                    ' Message 28 is placed in the panel before the PDF step.
                    If .FncGET_MSG(28, 28) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                Call CntFP.cntsubFP_Disp(5)          'F情報表示

                ' The PDF dialog opens only when FncPDFFile_Out returns 0.
                If FncPDFFile_Out() <> 0 Then
                Else
                    gintPrintType = 3
                    objFORM.ShowDialog()
                    objFORM = Nothing
                End If

            Case 8 'ｴﾗｰＣＳＶ

                ExportCsv()

            Case 9 '定義確認
                Dim objForm2 As New FrmMK0391_変更

                ' Read-only mode opens the definition editor for viewing only; the panel returns
                ' to page 1 afterwards.
                objForm2.gblnRead_only = True
                objForm2.ShowDialog()
                objForm2 = Nothing
                Call CntFP.cntsubFP_Disp(1)

            Case 10  'CSV読込処理
                ' A failed read resets the screen. A successful read shows the three counts and
                ' rebuilds the key set.
                If FncCSV読込処理() = False Then
                    Call sub画面初期化()
                Else

                    OkCountLabel.Text = Format(gintOK_Co, "#0")

                    lblOKNG_Co.Text = Format(gintOKNG_Co, "#0")

                    NgCountLabel.Text = Format(gintNG_Co, "#0")

                    Fkey(1) = True '終了
                    Fkey(3) = False 'F3中止
                    ' Error keys 5 to 8 are enabled only when OKNG plus NG is above zero, and
                    ' execute (12) only when OK plus OKNG is above zero. For example, 3 OK, 0 OKNG
                    ' and 2 NG enables both groups, while 0 OK, 0 OKNG and 4 NG leaves F12
                    ' disabled.
                    If gintOKNG_Co + gintNG_Co = 0 Then
                        Fkey(5) = False
                        Fkey(6) = False
                        Fkey(7) = False
                        Fkey(8) = False
                    Else
                        Fkey(5) = True
                        Fkey(6) = True
                        Fkey(7) = True
                        Fkey(8) = True
                    End If

                    ' After a read, reading again, definition viewing, search, staff change,
                    ' definition change and settings are disabled.
                    Fkey(10) = False
                    Fkey(9) = False

                    Fkey(11) = False

                    If gintOK_Co + gintOKNG_Co = 0 Then
                        Fkey(12) = False
                    Else
                        Fkey(12) = True
                    End If

                    Fkey(13) = False
                    Fkey(21) = False 'F21 定義変更

                    Fkey(17) = False 'F17 設定
                    ' Pushes the new Fkey set to the panel, then puts focus on the execute key.
                    Call subFkey_Function()
                    Call CntFP.cntsubFP_Focus(12)

                End If

            Case 11 'CSV検索
                If FncCSV検索処理() = False Then
                    Call sub画面初期化()
                Else
                    ' With SYS_TYPE 1 the text box shows the name with every "\\tsclient\"
                    ' removed, while gstrReadFile keeps the full name for reading.
                    If gobjCommDB.gintSYS_TYPE = 1 Then
                        txtRead_File.Text = Replace(gstrCSV_File_Name, "\\tsclient\", "")
                    Else
                        txtRead_File.Text = gstrCSV_File_Name
                    End If
                    gstrReadFile = gstrCSV_File_Name

                End If

            Case 12  '実行処理
                Call Fnc実行処理()
            Case 13  '担当者
                mblnChk_Cancel = True
                ' Opens the master picker for definition item 0; a picked staff code is then
                ' validated with the password check in subHome_Key_Down.
                Call subHome_Key_Down(0)
            Case 17 '設定
                Dim objSetForm As New FrmMK0391_設定
                objSetForm.ShowDialog()
                objSetForm = Nothing
                Call CntFP.cntsubFP_Disp(1)

            Case 21 '定義変更

                Dim objEditForm As New FrmMK0391_変更
                ' Each definition field of this form's mXml画面定義 is copied one by one onto the
                ' editor's own definition before the editor opens.
                objEditForm.mXml画面定義.Xml名称 = mXml画面定義.Xml名称
                objEditForm.mXml画面定義.Xmlタイトル = mXml画面定義.Xmlタイトル
                objEditForm.mXml画面定義.Xml種別 = mXml画面定義.Xml種別
                objEditForm.mXml画面定義.Xmlヘダー = mXml画面定義.Xmlヘダー
                objEditForm.mXml画面定義.Xml処理日付 = mXml画面定義.Xml処理日付
                objEditForm.mXml画面定義.Xml店舗 = mXml画面定義.Xml店舗
                objEditForm.mXml画面定義.Xml区分 = mXml画面定義.Xml区分
                objEditForm.mXml画面定義.Xml仕入先 = mXml画面定義.Xml仕入先
                objEditForm.mXml画面定義.Xml伝票日付 = mXml画面定義.Xml伝票日付
                objEditForm.mXml画面定義.Xml伝票番号 = mXml画面定義.Xml伝票番号
                objEditForm.mXml画面定義.Xml行番号 = mXml画面定義.Xml行番号
                objEditForm.mXml画面定義.Xml担当者 = mXml画面定義.Xml担当者
                objEditForm.mXml画面定義.Xmlメーカー = mXml画面定義.Xmlメーカー
                objEditForm.mXml画面定義.Xml部門 = mXml画面定義.Xml部門
                objEditForm.mXml画面定義.Xml商品 = mXml画面定義.Xml商品
                objEditForm.mXml画面定義.Xml特売 = mXml画面定義.Xml特売

                objEditForm.mXml画面定義.Xml発注 = mXml画面定義.Xml発注
                objEditForm.mXml画面定義.Xml委託 = mXml画面定義.Xml委託

                objEditForm.mXml画面定義.Xml数量 = mXml画面定義.Xml数量

                objEditForm.mXml画面定義.Xml原価 = mXml画面定義.Xml原価
                objEditForm.mXml画面定義.Xml原価S = mXml画面定義.Xml原価S
                objEditForm.mXml画面定義.Xml原価N = mXml画面定義.Xml原価N
                objEditForm.mXml画面定義.Xml売価 = mXml画面定義.Xml売価
                objEditForm.mXml画面定義.Xml売価S = mXml画面定義.Xml売価S
                objEditForm.mXml画面定義.Xml売価N = mXml画面定義.Xml売価N
                objEditForm.mXml画面定義.Xml原価合計 = mXml画面定義.Xml原価合計
                objEditForm.mXml画面定義.Xml原価合計S = mXml画面定義.Xml原価合計S
                objEditForm.mXml画面定義.Xml原価合計N = mXml画面定義.Xml原価合計N
                objEditForm.mXml画面定義.Xml売価合計 = mXml画面定義.Xml売価合計
                objEditForm.mXml画面定義.Xml売価合計S = mXml画面定義.Xml売価合計S
                objEditForm.mXml画面定義.Xml売価合計N = mXml画面定義.Xml売価合計N

                objEditForm.mXml画面定義.Xml品番 = mXml画面定義.Xml品番
                objEditForm.mXml画面定義.Xmlカラー = mXml画面定義.Xmlカラー
                objEditForm.mXml画面定義.Xmlサイズ = mXml画面定義.Xmlサイズ

                objEditForm.mXml画面定義.Xml季節 = mXml画面定義.Xml季節
                objEditForm.mXml画面定義.Xml帳合先 = mXml画面定義.Xml帳合先
                objEditForm.mXml画面定義.Xmlカラー名称 = mXml画面定義.Xmlカラー名称
                objEditForm.mXml画面定義.Xmlサイズ名称 = mXml画面定義.Xmlサイズ名称
                objEditForm.mXml画面定義.Xml税区分 = mXml画面定義.Xml税区分

                objEditForm.mXml画面定義.Xml在庫更新 = mXml画面定義.Xml在庫更新

                objEditForm.mXml画面定義.XmlT値引 = mXml画面定義.XmlT値引
                objEditForm.mXml画面定義.XmlT送料 = mXml画面定義.XmlT送料
                objEditForm.mXml画面定義.XmlT消費税 = mXml画面定義.XmlT消費税

                objEditForm.mXml画面定義.Xml読込ファイル = mXml画面定義.Xml読込ファイル
                objEditForm.mXml画面定義.Xml正常ファイル = mXml画面定義.Xml正常ファイル
                objEditForm.mXml画面定義.Xmlエラーファイル = mXml画面定義.Xmlエラーファイル

                objEditForm.mXml画面定義.Xml帳票ヘッダーA = mXml画面定義.Xml帳票ヘッダーA
                objEditForm.mXml画面定義.Xmlプリンター = mXml画面定義.Xmlプリンター

                objEditForm.gblnRead_only = False
                objEditForm.ShowDialog()
                ' The screen is reinitialised only when the editor reports gblnSetFlag; the panel
                ' returns to page 1 either way.
                If objEditForm.gblnSetFlag Then
                    Call sub画面初期化()
                End If
                objEditForm = Nothing
                Call CntFP.cntsubFP_Disp(1)
        End Select

    End Sub

    '--------------------------------------------------------
    Private Sub sub処理区分画面設定()

    End Sub

    Private Sub subHome_Key_Down(ByVal intTag As Integer)

        Dim intCol As Integer
        Dim objMASTER_GET As frmMASTER_GET.mfrmMASTER_GET

        ' The master to search is the intColam of definition item intTag, so the caller's tag
        ' decides which master list opens.
        intCol = gudt項目Data(intTag).intColam
        objMASTER_GET = New frmMASTER_GET.mfrmMASTER_GET

        With objMASTER_GET
            ' Both search conditions are switched off with empty names and zero ranges.
            .mobjCmn = gobjCommDB
            .mcnnMate = gobjCommDB.mcnnMate
            .mblnInCond1_Flag = False   '検索その1
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0

            .mblnInCond2_Flag = False '検索その2
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            .mintInMaster = intCol
            .mintInKaisya = gintIni会社

            ' Marks the lookup as cancelled until a code is picked; case 14 clears the flag again
            ' before calling subTANTO_Get.
            mblnChk_Cancel = True

            ' The dialog is 500 high with condition 1 and 525 high with both conditions.
            If .mblnInCond1_Flag = True Then

                .Height = 500

                If .mblnInCond2_Flag = True Then
                    .Height = 500 + 25
                End If

            End If

            .ShowDialog()

            ' For master 14 the picked code is written to header slot 8 as four digits (42 gives
            ' "0042") and validated with the password check. Focus then moves on and the saved key
            ' set is restored.
            If .mblnOutFlag = True Then
                Select Case .mintInMaster
                    Case 14  '担当者
                        CntHP.mcntHP_NAME(8) = Format(.mlngOutCD, "0000")
                        mblnChk_Cancel = False
                        Call subTANTO_Get(True)
                        Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Call subFkey_Function()

                    Case 25  '伝票特売区分(ON)
                End Select
            Else
                ' On cancel, the key set is restored only for tag 0.
                If intTag = 0 Then
                    Call subFkey_Function()
                End If
            End If
            objMASTER_GET = Nothing
        End With

    End Sub

    '担当者access
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)

        Dim blnSTS As Boolean
        Dim lngTANTO As Long

        ' mblnERR_On starts True and only subTANTO_OK clears it, so every path other than a
        ' successful lookup leaves it set.
        mblnERR_On = True
        ' When mblnChk_Cancel is True the lookup is skipped and only the header is redrawn.
        If mblnChk_Cancel = False Then

            ' Parses header slot 8; for example CLng of "00042" gives 42.
            lngTANTO = CLng(CntHP.mcntHP_NAME(8))
            With gobjTanto

                .mintKAISYA = gintIni会社
                .mlngCD = lngTANTO

                blnSTS = .fncTANTO_Check()
                If blnSTS = True Then

                    ' The code is accepted directly when blnCheck is False or the staff password
                    ' is 0. Otherwise the password dialog must return the matching value.
                    If blnCheck = False Then

                        Call subTANTO_OK(lngTANTO)
                    ElseIf gobjTanto.mintPassWord = 0 Then

                        Call subTANTO_OK(lngTANTO)

                    Else
                        gobjPassWord.ShowDialog()

                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            Call subTANTO_OK(lngTANTO)
                        Else
                            MsgBox("パスワードが違います。担当者入力できません")
                            mblnERR_On = True
                            ' A wrong password or an unknown code reopens the picker with tag 0,
                            ' and a new pick there calls back into subTANTO_Get.
                            Call subHome_Key_Down(0)
                        End If

                    End If
                Else
                    CntHP.mcntHP_NAME(9) = "担当者未登録"
                    mblnERR_On = True
                    Call subHome_Key_Down(0)
                End If

            End With
        End If

        '表示
        Call CntHP.mcntHP_Disp()
        ' Reset so that the next call performs the lookup again.
        mblnChk_Cancel = False
    End Sub

    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        ' Pads the code to five digits, so 42 shows as "00042". It then stores the code and level
        ' in the globals that FormClosed writes out.
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False

    End Sub

    Private Sub mFrmMK0391_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The staff code (five digits), level and last-used CSV paths go into Xml初期設定 before
        ' psb共通終了 runs.
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast = gstrIniCSV_READ_PATHLast

        Call gobjCommDB.psb共通終了()

        ' The connection is closed only when mblnDBOpen is True; the shared objects are released
        ' afterwards.
        If mblnDBOpen = True Then
            Call gobjCommDB.mcnnMate.Close()
        End If
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing

        gobjSystm = Nothing
        gobjMaker = Nothing
        gobjClass = Nothing
        gobjHinban = Nothing
        gobjSname = Nothing
        gobjSyohn = Nothing
        gobjTaxMF = Nothing
        gobjPassWord = Nothing

        gobjJan = Nothing

        gFrm店舗選択 = Nothing
        gobjSITZ = Nothing

    End Sub

    'CSV検索処理
    Private Function FncCSV検索処理() As Boolean

        Dim blnRtn As Boolean = True

        With gobjCommDB

            .mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

            Dim strCsv_Title As String = ""

            ' With SYS_TYPE 1 and 社内TS 0 the file is chosen from the *.csv files in gstrReadFile's
            ' folder. None stops with a message, one is taken directly, and several open a
            ' selection form whose cancel returns False.
            If .gintSYS_TYPE = 1 And .gint社内TS = 0 Then

                If FncGetFiles("*.csv", System.IO.Path.GetDirectoryName(gstrReadFile)) Then

                    Select Case gobjFileNameAry.Count
                        Case 0
                            MsgBox("取込ファイルがありません。")
                            Return False

                        Case 1
                            strCsv_Title = System.IO.Path.GetFileName(gobjFileNameAry.Item(0).ToString)
                        Case Else
                            Dim objFORM2 As New FrmMK0391_選択

                            objFORM2.ShowDialog()
                            If objFORM2.mblnOutFlag = True Then
                                strCsv_Title = objFORM2.mstrOutFileName
                            Else
                                Return False
                            End If
                    End Select
                Else
                    Return False
                End If
            Else
                ' Otherwise the read folder is the last-used one when gintIniCSV_READ_Last is 1,
                ' else the default.
                If gintIniCSV_READ_Last = 1 Then
                    .mstrCSV_Read_Path = gstrIniCSV_READ_PATHLast
                Else
                    .mstrCSV_Read_Path = gstrIniCSV_READ_PATH
                End If
            End If

            .mstrCSV_Read_File_Name = "*.CSV"
            .mstrCSV_Raed_Name = "*.CSV"

            ' With SYS_TYPE 1, gstrReadFile's folder and the chosen name replace the values set
            ' above.
            If gobjCommDB.gintSYS_TYPE = 1 Then
                .mstrCSV_Read_Path = System.IO.Path.GetDirectoryName(gstrReadFile)
                .mstrCSV_Raed_Name = strCsv_Title

            End If

            ' Full-width and half-width spaces are removed from the header title; for example,
            ' title "A B" with program ID P gives "AB_P.csv".
            .mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
            .pfcCSV_READ_Main()
            ' Status 0 stores the chosen file in gstrCSV_File_Name. Statuses 1 and 2 put messages
            ' 21 and 22 in the panel and return False, and status 3 returns False without a
            ' message.
            Select Case .mintCSV_Read_Status
                Case 0
                    blnRtn = True
                    gstrCSV_File_Name = .mstrCSV_Read_File_Name
                Case 1

                    If .FncGET_MSG(21, 21) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                    blnRtn = False
                Case 2

                    If .FncGET_MSG(22, 22) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                    blnRtn = False
                Case 3
                    blnRtn = False
            End Select
        End With

        Return blnRtn

    End Function

End Class
