' Prepares, once at form load, the shared state the import screen relies on. It starts common
' processing, then opens a database connection or reuses one that is already open, and hands that
' single connection and the common-processing object to every lookup helper and to the
' store-selection form. It then records the start date and time and copies the XML initial
' settings into globals. Finally it reads company-specific values from the system record and from
' the misc-name table (main code 999), which set rounding, insert behaviour and whether the
' fixed-supplier labels appear. The steps must run in this order because each lookup needs the
' connection and the company code set before it.
Imports MK0391.ModMK0391_Main
Imports cls共通処理.cls共通処理


Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------
    '   機能      : フォームを開く前の処理
    '
    '   返り値  　: なし
    '
    '   機能説明　: フォームを開く前の処理
    '---------------------------------------------------------------------
    Private Sub mFrmMK0391_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The startup path is handed to gobjCommDB here, before pfc共通開始 runs.
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '共通処理開始
        If Not gobjCommDB.pfc共通開始() Then
            ' When common processing fails, the End statement stops the whole process at once, so
            ' no later step runs on half-initialised state.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' An already open connection is reused rather than reopened, and mblnDBOpen records
        ' whether this form opened it (True) or received it (False).
        If mcnnMate.State = ConnectionState.Closed Then
            'DBオープン
            If Not gobjCommDB.pfcDBOpen Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate                           'mcnnMateに接続オブジェクトセット
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate                           'mcnnMateに接続オブジェクトセット
            mblnDBOpen = False
        End If

        ' Every helper and the store-selection form share the single connection now held by
        ' gobjCommDB, so this block must follow the open-or-reuse branch above.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate                 'mcnnMateに接続オブジェクトセット
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate                 'mcnnMateに接続オブジェクトセット
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate                 'mcnnMateに接続オブジェクトセット
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxMF.mcnnMate = gobjCommDB.mcnnMate
        gFrm店舗選択.mcnnMate = gobjCommDB.mcnnMate
        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate                    'mcnnMateに接続オブジェクトセット

        ' The same common-processing object is passed on as well; the store-selection form takes
        ' it through a field named gobjcommDB instead of mobjcommDB.
        gobjTenpo.mobjcommDB = gobjCommDB                           'commDBオブジェクトをセット
        gobjBumon.mobjcommDB = gobjCommDB                           'commDBオブジェクトをセット
        gobjTanto.mobjcommDB = gobjCommDB                           'commDBオブジェクトをセット
        gobjSiire.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjHinban.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjTaxMF.mobjcommDB = gobjCommDB
        gFrm店舗選択.gobjcommDB = gobjCommDB
        gobjSITZ.mobjcommDB = gobjCommDB                            'commDBオブジェクトをセット

        'システム日付
        gobjCommDB.pfcGetSysdate()
        ' pfcGetSysdate is called first so that these fields hold the current system date and time
        ' when they are copied as the run's start stamp.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'Xml初期設定
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        ' Each value is reset before its lookup, so a failed read leaves zero rather than a stale
        ' value.
        mintHasu = 0
        With gobjSystm
            .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            ' When the system record is found, a stored gintSIDENGYO of 0 is replaced with 100;
            ' when it is not found, gintSIDENGYO is not assigned here.
            If .fncシステム_get = True Then
                mintHasu = .mudtSYSTM(0).mintHASU

                gintSIDENGYO = .mudtSYSTM(0).mintSIDENGYO
                If gintSIDENGYO = 0 Then
                    gintSIDENGYO = 100
                End If

            End If
        End With

        '固定仕入先コード
        gintKoteiSiire = 0
        ' The misc-name table is keyed by company, main code 999 and a sub code, and sub code 70
        ' holds the fixed supplier code in VALUE1.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 70
            If .fncその他名_get() = True Then
                gintKoteiSiire = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        ' With no fixed supplier, all four supplier labels are hidden. Otherwise the code is shown
        ' with format "#0" (1234 becomes "1234"), and the name stays blank unless fncSIIRE_Check
        ' finds the supplier.
        If gintKoteiSiire = 0 Then
            Me.lblSIIRE.Visible = False
            Me.lblSiireCD.Visible = False
            Me.lblSiireNM.Visible = False
            Me.lblSiireMemo.Visible = False
        Else
            Me.lblSIIRE.Visible = True
            Me.lblSiireCD.Visible = True
            Me.lblSiireNM.Visible = True
            Me.lblSiireCD.Text = Format(gintKoteiSiire, "#0")
            Me.lblSiireNM.Text = ""

            Me.lblSiireMemo.Visible = True

            With gobjSiire
                .mintKAISYA = gintIni会社
                .mintCD = gintKoteiSiire
                If .fncSIIRE_Check = True Then
                    Me.lblSiireNM.Text = .mstrSIIRE_Name
                End If

            End With
        End If

        mintDKEI_Hasu = 0
        mintUKEI_Hasu = 0
        ' Sub code 302 supplies one value, which is copied into both mintDKEI_Hasu and
        ' mintUKEI_Hasu.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 302
            If .fncその他名_get() = True Then
                mintDKEI_Hasu = .mudtSNAME(0).mdecVALUE1
                mintUKEI_Hasu = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        gintInsert_Gyo_Type = 0
        ' Sub code 157 sets gintInsert_Gyo_Type, which stays 0 when that entry is missing.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 157
            If .fncその他名_get() = True Then
                gintInsert_Gyo_Type = .mudtSNAME(0).mdecVALUE1
            End If
        End With

    End Sub
End Class
