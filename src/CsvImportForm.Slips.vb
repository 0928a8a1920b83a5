' Turns parsed CSV rows held in gudtSITZM into slip records and hands each finished slip to
' gobjSITZ for insertion, and also resets the import screen and exports a PDF. subSITZM_Set runs
' once per detail row: it appends the row to gudtM, overwrites the slip key in gudtKEY and adds
' the row's amounts to the totals in gudtT. subSITZT_Set then puts the slip-level discount,
' shipping and tax into gudtT, and FncSITZ_Write passes all three shared globals to gobjSITZ. The
' order matters because every subSITZM_Set call zeroes those three totals, so subSITZT_Set has to
' run after the last row of a slip.
Option Strict Off
Option Explicit On

Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで必要です。"
#End Region

#Region "データ作成処理"
    '機能：　データを１レコードごとに書き出す
    '備考：  なし
    Private Sub subSITZM_Set(ByVal intLine As Integer)

        ' gintWriteLine is the target index and is not advanced here. ReDim Preserve keeps earlier
        ' rows, and if the index is unchanged between calls the same element is overwritten.
        ReDim Preserve gudtM(gintWriteLine)

        gudtM(gintWriteLine).intLine = gudtSITZM(intLine).mintGYO
        gudtM(gintWriteLine).lngTANTO = gudtSITZM(intLine).mlngTANTO
        gudtM(gintWriteLine).intMAKER = gudtSITZM(intLine).mintMaker
        gudtM(gintWriteLine).intBUMON = gudtSITZM(intLine).mintBUMON
        gudtM(gintWriteLine).lngJAN = gudtSITZM(intLine).mlngJAN
        gudtM(gintWriteLine).intTOKUBAI = gudtSITZM(intLine).mintTOKUBAI
        gudtM(gintWriteLine).intHAHOU = gudtSITZM(intLine).mintHAHOU
        gudtM(gintWriteLine).intITAK = gudtSITZM(intLine).mintITAK
        gudtM(gintWriteLine).intTAXKUBN = gudtSITZM(intLine).mintTAXKUBN
        gudtM(gintWriteLine).decKOSU = gudtSITZM(intLine).mdecKOSU
        gudtM(gintWriteLine).decDKIN = gudtSITZM(intLine).mdecDKIN
        gudtM(gintWriteLine).decDKINS = gudtSITZM(intLine).mdecDKINS
        gudtM(gintWriteLine).decDKINN = gudtSITZM(intLine).mdecDKINN
        gudtM(gintWriteLine).decUKIN = gudtSITZM(intLine).mdecUKIN
        gudtM(gintWriteLine).decUKINS = gudtSITZM(intLine).mdecUKINS
        gudtM(gintWriteLine).decUKINN = gudtSITZM(intLine).mdecUKINN
        gudtM(gintWriteLine).decDKEI = gudtSITZM(intLine).mdecDKEI
        gudtM(gintWriteLine).decDKEIS = gudtSITZM(intLine).mdecDKEIS
        gudtM(gintWriteLine).decDKEIN = gudtSITZM(intLine).mdecDKEIN
        gudtM(gintWriteLine).decUKEI = gudtSITZM(intLine).mdecUKEI
        gudtM(gintWriteLine).decUKEIS = gudtSITZM(intLine).mdecUKEIS
        gudtM(gintWriteLine).decUKEIN = gudtSITZM(intLine).mdecUKEIN
        gudtM(gintWriteLine).decDKEI = gudtSITZM(intLine).mdecDKEI
        gudtM(gintWriteLine).decDKEIS = gudtSITZM(intLine).mdecDKEIS
        gudtM(gintWriteLine).intZKOSIN = gudtSITZM(intLine).mintZKOUSIN


        gudtM(gintWriteLine).strHINBAN = gudtSITZM(intLine).mstrHINBAN
        gudtM(gintWriteLine).intCOLONO = gudtSITZM(intLine).mintCOLONO
        gudtM(gintWriteLine).intSIZENO = gudtSITZM(intLine).mintSIZENO
        gudtM(gintWriteLine).intKISETU = gudtSITZM(intLine).mintKISETU
        gudtM(gintWriteLine).strCOLONAME = gudtSITZM(intLine).mstrCOLOR
        gudtM(gintWriteLine).strSIZENAME = gudtSITZM(intLine).mstrSSIZE
        ' Only an error flag of exactly 1 sets the marker. Other values leave intERR as it was,
        ' which is zero for a newly added element.
        If gudtSITZM(intLine).mintERR = 1 Then
            gudtM(gintWriteLine).intERR = 99999999
        End If

        ' The key is overwritten on every call, so after a slip's rows it holds the values of the
        ' last row processed.
        gudtKEY.intKAISYA = gintIni会社
        gudtKEY.intS_DATE = gudtSITZM(intLine).mintSDATE

        gudtKEY.intTENPO = gudtSITZM(intLine).mintTENPO
        gudtKEY.intKUBN = gudtSITZM(intLine).mintKUBN
        gudtKEY.intSIIRE = gudtSITZM(intLine).mintSIIRE
        gudtKEY.intDDATE = gudtSITZM(intLine).mintDDATE
        gudtKEY.intDENP = gudtSITZM(intLine).mintDENP
        gudtKEY.intCYOUAI = gudtSITZM(intLine).mintTYOUAI

        ' The person in charge is replaced on each row, so the last row wins, while the amounts
        ' below accumulate and are never cleared in this method.
        gudtT.lngTANTO = gudtSITZM(intLine).mlngTANTO
        gudtT.decTKOSU = gudtT.decTKOSU + gudtSITZM(intLine).mdecKOSU

        gudtT.decTDKEI = gudtT.decTDKEI + gudtSITZM(intLine).mdecDKEI
        gudtT.decTDKEIS = gudtT.decTDKEIS + gudtSITZM(intLine).mdecDKEIS
        gudtT.decTDKEIN = gudtT.decTDKEIN + gudtSITZM(intLine).mdecDKEIN

        gudtT.decTUKEI = gudtT.decTUKEI + gudtSITZM(intLine).mdecUKEI
        gudtT.decTUKEIS = gudtT.decTUKEIS + gudtSITZM(intLine).mdecUKEIS
        gudtT.decTUKEIN = gudtT.decTUKEIN + gudtSITZM(intLine).mdecUKEIN

        ' Tax class 0, 1 or 2 picks the bucket for the cost and retail totals. For example, a
        ' class 0 row with DKEI 1000 and a class 1 row with DKEI 500 give TDKEI 1500,
        ' SZEI_TAISYO_D 1000 and UZEI_TAISYO_D 500. Any other class counts only in the overall
        ' totals.
        If gudtSITZM(intLine).mintTAXKUBN = 0 Then
            gudtT.decSZEI_TAISYO_D = gudtT.decSZEI_TAISYO_D + gudtSITZM(intLine).mdecDKEI
            gudtT.decSZEI_TAISYO_U = gudtT.decSZEI_TAISYO_U + gudtSITZM(intLine).mdecUKEI
        End If
        If gudtSITZM(intLine).mintTAXKUBN = 1 Then
            gudtT.decUZEI_TAISYO_D = gudtT.decUZEI_TAISYO_D + gudtSITZM(intLine).mdecDKEI
            gudtT.decUZEI_TAISYO_U = gudtT.decUZEI_TAISYO_U + gudtSITZM(intLine).mdecUKEI
        End If
        If gudtSITZM(intLine).mintTAXKUBN = 2 Then
            gudtT.decHZEI_TAISYO_D = gudtT.decHZEI_TAISYO_D + gudtSITZM(intLine).mdecDKEI
            gudtT.decHZEI_TAISYO_U = gudtT.decHZEI_TAISYO_U + gudtSITZM(intLine).mdecUKEI
        End If

        ' These are reset on every row, so only a later subSITZT_Set call leaves non-zero values
        ' in them.
        gudtT.decNEBIKI = 0
        gudtT.decSORYO = 0
        gudtT.decTAXKIN = 0
        ' Counts every row passed through here, including rows flagged as errors.
        gintTouroku_Co = gintTouroku_Co + 1

    End Sub

    ''' <summary>
    ''' Copies the discount, shipping and tax of the given row into the slip totals. The values
    ''' replace what was there instead of being added to it.
    ''' </summary>
    Private Sub subSITZT_Set(ByVal intLine As Integer)

        gudtT.decNEBIKI = gudtSITZM(intLine).mdecNEBIK
        gudtT.decSORYO = gudtSITZM(intLine).mdecSORYO
        gudtT.decTAXKIN = gudtSITZM(intLine).mdecTAXKIN

    End Sub

    '機能：　一括納品書単位
    '戻値：　True  = 正常
    '    ：　False = 異常
    '備考：  なし
    Private Function FncSITZ_Write() As Boolean

        Dim blnRtn As Boolean
        Dim intM_Max As Integer
        Dim strWork As String

        blnRtn = True
        ' Upper index of gudtM, handed to gobjSITZ as the maximum detail index.
        intM_Max = UBound(gudtM)
        strWork = ""

        With gobjSITZ
            'カレントデータ設定
            ReDim .mudtM(gudtM.Length)
            ' Array assignment copies the reference, so mudtM and gudtM now point to the same
            ' array object.
            .mudtM = gudtM
            .mintM_udt_Max = intM_Max
            .mudtT = gudtT
            .mudtKey = gudtKEY
            .PintInsert_Gyo_Type = gintInsert_Gyo_Type
            ' Item 12's flag chooses whether the insert uses the person in charge taken from the
            ' data. When it is set, that value comes from element 1, not element 0.
            If gudt項目Data(12).intFlag = 0 Then
                .gblnUseDataTanto = False
            Else
                .gblnUseDataTanto = True
                .mlngTANTO = .mudtM(1).lngTANTO
            End If
            ' The insert's result becomes this function's return value.
            blnRtn = .FncSITZ_Insert_Syori()
        End With

        '変更履歴

        strWork = "処理日:" & Format(gudtKEY.intS_DATE, "0000/00/00") & ","

        strWork = strWork & "店舗:" & Format(gudtKEY.intTENPO, "#0") & ","

        strWork = strWork & "区分:" & Format(gudtKEY.intKUBN, "#0") & ","

        strWork = strWork & "仕入先:" & Format(gudtKEY.intSIIRE, "#0") & ","

        strWork = strWork & "伝票番号:" & Format(gudtKEY.intDENP, "#0") & ","


        Return blnRtn

    End Function

#End Region

#Region "画面初期設定"
    '機能：　画面初期化を行う
    '戻値：　非表示
    Public Sub sub画面初期化()

        ' On system type 1 the "\\tsclient\" part is removed for display only, while the globals
        ' keep the full path. For example, "\\tsclient\C\in.csv" is shown as "C\in.csv".
        If gobjCommDB.gintSYS_TYPE = 1 Then

            txtRead_File.Text = Replace(gstrReadFile, "\\tsclient\", "")
            txtOK_File.Text = Replace(gstrOKFile, "\\tsclient\", "")
            txtNG_File.Text = Replace(gstrNGFile, "\\tsclient\", "")

        Else

            txtRead_File.Text = gstrReadFile
            txtOK_File.Text = gstrOKFile
            txtNG_File.Text = gstrNGFile

        End If

        lblRead_Co.Text = ""
        OkCountLabel.Text = ""
        lblOKNG_Co.Text = ""
        NgCountLabel.Text = ""

        lblSyori_Co.Text = ""

        ErrorOnRadio.Checked = True

        ' The check uses the full NG path, not the shortened text shown in the box.
        If System.IO.File.Exists(gstrNGFile) = True Then
            lblERR_Memo.Text = "エラーデーターがあります。確認してください。"
        Else
            lblERR_Memo.Text = ""
        End If

        ' The two flags describe whether the input file has a file-type line and a header line.
        ' The type name is added to the message only when it is non-empty.
        If gint1LineFlag = 1 Then
            If gstr種別 = "" Then
                lbl種別.Text = "ファイル種別の行があります。"
            Else
                lbl種別.Text = "ファイル種別の行があります。種別は : " & gstr種別 & " :です。 "
            End If
        Else
            lbl種別.Text = "種別の行はありません。"
        End If

        If gint2LineFlag = 1 Then
            lblヘッド.Text = "ヘダーの行があります。"
        Else
            lblヘッド.Text = "ヘダーの行はありません。"
        End If

        lblTouroku_Co.Text = ""


        gFrm店舗選択.mstr名称 = "対象店舗自由"
        gFrm店舗選択.subProc_Ｇ全解除()

        ' Indices not assigned here keep whatever state they already had.
        Fkey(1) = True
        Fkey(3) = False
        Fkey(5) = False
        Fkey(6) = False
        Fkey(7) = False
        Fkey(8) = False
        Fkey(10) = True
        Fkey(9) = True
        Fkey(11) = True
        Fkey(12) = False
        Fkey(13) = True
        Fkey(17) = True
        Fkey(21) = True

        subFkey_Function()

        ' The message is cleared before display mode 5, and both progress values are zeroed before
        ' mode 6.
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

        '掲示・制御点灯
        CntFP.mcntFPintPbar(0) = 0
        CntFP.mcntFPintPbar(1) = 0

        CntFP.cntsubFP_Disp(6)

    End Sub

    Private Function FncPDFFile_Out() As Integer

        Dim intRtn As Integer

        ' Full-width and half-width spaces are stripped from the header title. For example, a
        ' title "仕入 取込" with program ID "ABC" gives the file name "仕入取込_ABC.PDF".
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()

        ' The write routine reports its outcome through mintCSV_Write_Status, which is read after
        ' the call returns.
        intRtn = gobjCommDB.mintCSV_Write_Status

        ' Status 0, 1 and 2 map to messages 29, 21 and 22, and any other status maps to 20. If
        ' FncGET_MSG returns False the previous message text stays but is still redisplayed.
        If intRtn = 0 Then

            With gobjCommDB
                If .FncGET_MSG(29, 29) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf intRtn = 1 Then

            With gobjCommDB
                If .FncGET_MSG(21, 21) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf intRtn = 2 Then
            With gobjCommDB
                If .FncGET_MSG(22, 22) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        End If

        ' The raw status is returned, so callers can tell the outcomes apart themselves.
        Return intRtn

    End Function
#End Region

    ''' <summary>
    ''' Every field is a String, so numeric items such as dates and amounts are held as text.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml種別 As String
        Dim Xmlヘダー As String
        Dim Xml処理日付 As String
        Dim Xml店舗 As String
        Dim Xml区分 As String
        Dim Xml仕入先 As String
        Dim Xml伝票日付 As String
        Dim Xml伝票番号 As String
        Dim Xml行番号 As String
        Dim Xml担当者 As String
        Dim Xmlメーカー As String
        Dim Xml部門 As String
        Dim Xml商品 As String
        Dim Xml特売 As String
        Dim Xml発注 As String
        Dim Xml委託 As String
        Dim Xml数量 As String
        Dim Xml原価 As String
        Dim Xml原価S As String
        Dim Xml原価N As String
        Dim Xml売価 As String
        Dim Xml売価S As String
        Dim Xml売価N As String
        Dim Xml原価合計 As String
        Dim Xml原価合計S As String
        Dim Xml原価合計N As String
        Dim Xml売価合計 As String
        Dim Xml売価合計S As String
        Dim Xml売価合計N As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xml帳合先 As String
        Dim Xmlカラー名称 As String
        Dim Xmlサイズ名称 As String
        Dim Xml税区分 As String
        Dim Xml在庫更新 As String
        Dim XmlT値引 As String
        Dim XmlT送料 As String
        Dim XmlT消費税 As String
        Dim Xml読込ファイル As String
        Dim Xml正常ファイル As String
        Dim Xmlエラーファイル As String
        Dim Xml帳票ヘッダーA As String
        Dim Xmlプリンター As String

    End Structure

End Class
