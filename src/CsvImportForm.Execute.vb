' Groups checked CSV purchase rows in gudtSITZM into slips and writes them, then re-reads the
' source file, copies each body line with its status to an OK or NG CSV, and deletes the source.
' Fnc実行処理 collects the selected stores and calls Fnc実行処理_Main. That routine passes each row to
' FncWrite_Item_main, which decides slip breaks against the keys saved by SubSITZM_Syori and
' flushes through FncSITZ_Write. SubData_New resets gintWriteLine, the gudtM array and gudtT
' before the first row and after each write. FncTAX_Comp and FncTaxSyori convert an amount with or
' without tax using the department and tax masters.
Option Strict Off
Option Explicit On

Partial Public Class CsvImportForm
	Inherits System.Windows.Forms.Form
	'************************************************************************************************
	'　業務名　　　：産直システムフェーズⅣ
	'　システム名　：産直入荷処置システム
	'　プログラム名：仕入データファイル読み込み(MK0391.Ｆｒｍ)
	'
	'　作成日付　　：2009/04/16
	'　変更日付　　：
	'************************************************************************************************

	'************************************************************************************************
	'*　プログラム名　　　：subSyohn_Data_Set
	'*　プログラム説明　　：商品マスタデータセット処理
	'*
	'*　返り値　　　　　　：無し
	'*　引数　　　　　　　：int       in  :行番号
	'************************************************************************************************

	Private Sub subSyohn_Data_Set(ByVal intline As Integer)

		'仕入先Ｃ
		If gintKoteiSiire = 0 Then
			' Only items whose flag in gudt項目Data is 0 are overwritten from the product record at
			' index 0 of gobjSyohn; flagged items keep their row value. The supplier is also left
			' alone when gintKoteiSiire is nonzero.
			If gudt項目Data(6).intFlag = 0 Then
				gudtSITZM(intline).mintSIIRE = gobjSyohn.mudtSYOHN(0).mintSIIRE
			End If
		End If

		'担当者Ｃ
		If gudt項目Data(12).intFlag = 0 Then
			gudtSITZM(intline).mlngTANTO = gobjSyohn.mudtSYOHN(0).mlngTANTO
		End If

		'メーカーＣ
		If gudt項目Data(13).intFlag = 0 Then
			gudtSITZM(intline).mintMaker = gobjSyohn.mudtSYOHN(0).mintMAKER
		End If

		'部門Ｃ
		If gudt項目Data(14).intFlag = 0 Then
			gudtSITZM(intline).mintBUMON = gobjSyohn.mudtSYOHN(0).mintBUMON
		End If

		'板区分
		If gudt項目Data(18).intFlag = 0 Then
			gudtSITZM(intline).mintITAK = gobjSyohn.mudtSYOHN(0).mintITAK
		End If
		'品番
		If gudt項目Data(41).intFlag = 0 Then
			gudtSITZM(intline).mstrHINBAN = gobjSyohn.mudtSYOHN(0).mstrHINBAN
		End If
		'色Ｎｏ
		If gudt項目Data(42).intFlag = 0 Then
			gudtSITZM(intline).mintCOLONO = gobjSyohn.mudtSYOHN(0).mintCOLONO
		End If
		'サイズＮｏ
		If gudt項目Data(43).intFlag = 0 Then
			gudtSITZM(intline).mintSIZENO = gobjSyohn.mudtSYOHN(0).mintSIZENO
		End If
		'季節
		If gudt項目Data(44).intFlag = 0 Then
			gudtSITZM(intline).mintKISETU = gobjSyohn.mudtSYOHN(0).mintKISETU
		End If
		'色
		If gudt項目Data(55).intFlag = 0 Then
			gudtSITZM(intline).mstrCOLOR = gobjSyohn.mudtSYOHN(0).mstrCOLOR
		End If
		'サイズＮ
		If gudt項目Data(56).intFlag = 0 Then
			gudtSITZM(intline).mstrSSIZE = gobjSyohn.mudtSYOHN(0).mstrSSIZE
		End If
		'税込区分
		If gudt項目Data(57).intFlag = 0 Then
			' The row's tax kind is taken from the product's purchase tax field mintSIRTAX.
			gudtSITZM(intline).mintTAXKUBN = gobjSyohn.mudtSYOHN(0).mintSIRTAX
		End If

	End Sub

	'************************************************************************************************
	'*　関数名　　　　　　：FncDate_Check
	'*　関数説明　　　　　：日付のチェック
	'*
	'*　返り値　　　　　　：True(正常)  False(エラー)
	'*　引数　　　　　　　：int       in  :チェック対象日付
	'************************************************************************************************

	Private Function FncDate_Check(ByVal intdate As Integer) As Boolean

		' The result starts as valid, so a zero date, which is the Integer value of Nothing,
		' passes unchecked.
		FncDate_Check = True

		'パラメータチェック

		If intdate <> Nothing Then
			' The number is shaped as yyyy/MM/dd text and tested with IsDate. For example,
			' 12341399 becomes 1234/13/99, and month 13 gives False.
			If IsDate(Format(intdate, "0000/00/00")) = False Then
				FncDate_Check = False
			End If
		End If

	End Function

	'************************************************************************************************
	'*　関数名　　　　　　：FncTAX_Comp
	'*　関数説明　　　　　：消費税金額計算処理
	'*
	'*　返り値　　　　　　：True(正常)  False(エラー)
	'*　引数　　　　　　　：decimal   in  :計算対象金額
	'*　　　　　　　　　　　boolean   in  :税込外込区分
	'*　　　　　　　　　　　int       in  :部門Ｃ
	'*　　　　　　　　　　　int       in  :税込外込区分
	'*　　　　　　　　　　　decimal   out :計算後金額
	'************************************************************************************************

	Private Function FncTAX_Comp(ByVal decSou As Decimal, ByVal blnTAX As Boolean, _
								 ByVal intBUMON As Integer, ByVal intTAXKUBN As Integer, ByVal intDATE As Integer) As Decimal
		Dim intTAXNO As Integer

		'消費税関連初期化
		FncTAX_Comp = Nothing

		'消費税入力小数桁数
		gobj共通TAX.mintInKeta = 2

		'消費税Ｃ
		With gobjBumon
			' The department buffer is cleared and keyed by company and department code before the
			' lookup.
			Call .sub部門_Clear_All()
			.mudtBUMON(0).mintKAISYA = gintIni会社
			.mudtBUMON(0).mintCD = intBUMON
			If .fnc部門_get Then
				intTAXNO = .mudtBUMON(0).mintTAXNO
				'仕入税込区分
				If intTAXKUBN = 9 Then
					' A tax kind of 9 is replaced by the department's purchase setting.
					intTAXKUBN = .mudtBUMON(0).mintSIRTAX
				End If
			Else
				' An unknown department falls back to tax code 1.
				intTAXNO = 1
			End If
		End With

		'消費税サブルーチンコール

		If blnTAX = True Then
			' The tax kind passed on is fixed at 1, so the kind-2 branch in FncTaxSyori is never
			' taken from here. blnTAX picks inclusive or exclusive conversion, and mintHasu picks
			' the rounding.
			FncTAX_Comp = FncTaxSyori(intDATE, intTAXNO, 1, mintHasu, True, decSou)
		Else
			FncTAX_Comp = FncTaxSyori(intDATE, intTAXNO, 1, mintHasu, False, decSou)
		End If

	End Function

	'************************************************************************************************
	'*　関数名　　　　　　：FncTaxSyori
	'*　関数説明　　　　　：消費税処理
	'*
	'*　返り値　　　　　　：decimal(データ)
	'*　引数　　　　　　　：int        in  :計算対象日付
	'*　　　　　　　　　　　int        in  :消費税Ｃ
	'*　　　　　　　　　　　int        in  :消費税区分
	'*　　　　　　　　　　　int        in  :端数区分
	'*　　　　　　　　　　　boolean    in  :税込外込区分
	'*　　　　　　　　　　　decimal    in  :変換対象データ
	'************************************************************************************************

	Private Function FncTaxSyori(ByVal intDate As Integer, ByVal intTaxNo As Integer, _
							 ByVal intTaxKubn As Integer, ByVal intHasu As Integer, ByVal blnIN As Boolean, ByVal decSouData As Decimal) As Decimal
		Dim decTAX As Decimal

		'消費税処理前代入
		FncTaxSyori = decSouData

		'消費税区分が非課税の場合は、何もしない

		If intTaxKubn <> 2 Then

			'消費税Ｃより消費税マスタの内容を取得

			With gobjTaxMF
				.mintKAISYA = gintIni会社
				.mintCD = intTaxNo
				' If the tax master lookup fails, or the kind is 2, the input amount is returned
				' unchanged because the result was preset to it.
				If .fncTAXMF_Check = True Then

					'消費税率判定

					If .mintZDATE = 0 Or .mintZDATE > intDate Then
						' A zero mintZDATE, or one later than the given date, keeps the first
						' rate; otherwise the second is used. For example, with a switch value of
						' 100, date 99 gives RITU1 and date 100 gives RITU2.
						decTAX = .mdecRITU1
					Else
						decTAX = .mdecRITU2
					End If

					'内税の場合

					If blnIN = True Then
						With gobj共通TAX
							' The amount goes into mdecTAXOutData and the answer is read back from
							' mdecTAXInData; the other branch swaps the two fields.
							.mdecTAXOutData = decSouData
							.mintInType = intHasu
							' CInt rounds the rate to a whole number, with halves going to even,
							' before subTAXIN uses it.
							.mintTAX = CInt(decTAX)
							Call .subTAXIN()
						End With
						FncTaxSyori = gobj共通TAX.mdecTAXInData

						'外税の場合
					Else
						With gobj共通TAX
							.mdecTAXInData = decSouData
							.mintInType = intHasu
							.mintTAX = CInt(decTAX)
							Call .subTAXOut()
						End With
						FncTaxSyori = gobj共通TAX.mdecTAXOutData
					End If

				End If
			End With

		End If

	End Function

	Private Sub subTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim objTextBox As System.Windows.Forms.TextBox

		' A sender that is not a TextBox makes CType throw InvalidCastException.
		objTextBox = CType(sender, System.Windows.Forms.TextBox)

		objTextBox.SelectAll()

	End Sub

	'**********************************************************************************
	'　機能：後処理(ファイルクローズ、各種ファイル処理等)
	'
	'　引数：IN  なし
	'　　　　OUT なし
	' 
	'　戻値：True :正常終了
	'　　　　False:異常終了
	'
	'　機能：
	'**********************************************************************************
	Private Function Fnc実行後処理() As Boolean
		Dim FI As System.IO.FileInfo

		Fnc実行後処理 = True

		'出力ファイルのクローズ

		If gblnRead_File_Lock = True Then
			' Each open stream is closed and its flag cleared before Fnc実行後処理_Go reopens the
			' source and the source is deleted. The cleared flags stop a second call from closing
			' the same stream again.
			Fs_READ.Close()
			gblnRead_File_Lock = False
		End If

		If gblnOK_File_Lock = True Then
			Fs_OK.Close()
			gblnOK_File_Lock = False
		End If

		If gblnNG_File_Lock = True Then
			Fs_NG.Close()
			gblnNG_File_Lock = False
		End If

		'後処理

		If Fnc実行後処理_Go() = True Then
			'コピー後取込元ファイルを削除
			FI = New System.IO.FileInfo(gstrReadFile)
			' The source file is deleted only after the OK and NG copies are written; a False
			' result keeps it.
			FI.Delete()
		Else
			Fnc実行後処理 = False
			Exit Function
		End If

	End Function

	'********************************************************************************
	'　機能：後処理(入荷ファイル作成、その他後処理)
	'
	'　引数：IN  なし
	'　　　　OUT なし
	' 
	'　戻値：True :正常終了
	'　　　　False:異常終了
	'
	'　機能：
	'********************************************************************************
	Private Function Fnc実行後処理_Go() As Boolean
		Dim objStRead As System.IO.StreamReader

		Dim strIn As String
		Dim intLine As Integer


		Fnc実行後処理_Go = True

		intLine = 0

		objStRead = New System.IO.StreamReader(gstrReadFile, System.Text.Encoding.Default)

		'---------------------------------------------------------------------
		'Ｐバー表示

		CntFP.mcntFPstrMsg = "後処理中です。"
		Call CntFP.cntsubFP_Disp(5)
		CntFP.Refresh()

		CntFP.mcntFPintPbar(0) = CInt(lblRead_Co.Text.Trim) '総件数
		CntFP.mcntFPintPbar(1) = 0
		Call CntFP.cntsubFP_Disp(6)
		CntFP.Refresh()

		'１行２行判定

		If gint1LineFlag > 0 And gint2LineFlag > 0 Then
			' intLine starts below zero so header lines are skipped. With both flags set, the
			' first two lines give -1 and 0, and the third becomes row 1; with one flag, only the
			' first line is skipped.
			intLine = -2 '1.2行モード
		ElseIf gint1LineFlag > 0 Or gint2LineFlag > 0 Then
			intLine = -1 '1行or2行モード
		End If

		'Readデータのボデーのみ書込
		Do Until objStRead.Peek = -1
			strIn = objStRead.ReadLine()

			''行番号
			intLine = intLine + 1
			' Each body line maps to the gudtSITZM row of the same index used in Fnc実行処理_Main.
			If intLine > 0 Then

				If gudtSITZM(intLine).mintERR = 0 Then
					gobjCommDB.mstrCSV_Write_File_Name = gstrOKFile
					' OK lines get a prefix of status, row number and the stamp set in
					' Fnc実行処理_Main. The time is padded to eight digits, so 93015 becomes 00093015.
					strIn = "正常," & Format(intLine, "#0") & "," & Format(gudtSITZM(intLine).mintSyoriDate, "00000000") & "," & Format(gudtSITZM(intLine).mintSyoriTime, "00000000") & "," & strIn
					gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strIn)
				Else
					gobjCommDB.mstrCSV_Write_File_Name = gstrNGFile
					' Code 9 marks rows that Fnc実行処理_Main skipped; other nonzero codes went
					' through slip building anyway. Commas are stripped from the message so the
					' prefix keeps a fixed column count ahead of the original line.
					If gudtSITZM(intLine).mintERR = 9 Then
						strIn = "未処理エラー," & Format(intLine, "#0") & "," & _
						Replace(gudtSITZM(intLine).mstrErr, ",", "") & "," & strIn
					Else
						strIn = "処理エラー," & Format(intLine, "#0") & "," & _
						Replace(gudtSITZM(intLine).mstrErr, ",", "") & "," & strIn
					End If
					gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strIn)
				End If

				CntFP.mcntFPintPbar(1) = intLine
				Call CntFP.cntsubFP_Disp(6)

			End If
		Loop

		objStRead.Close()

		'---------------------------------------------------------------------
		'Ｐバー表示

		CntFP.mcntFPstrMsg = ""
		Call CntFP.cntsubFP_Disp(5)
		CntFP.Refresh()

	End Function

	'**********************************************************************************
	'　機能：実行処理
	'
	'　引数：IN  なし
	'　　　　OUT なし
	' 
	'　戻値：True :正常終了
	'　　　　False:異常終了
	'
	'　機能：
	'**********************************************************************************
	Private Function Fnc実行処理() As Boolean

		Dim intTenpo As Integer
		Dim intTenpoCd As Integer

		Fnc実行処理 = True

		'全店の場合

		If gudt項目Data(2).intFlag = 1 Then
			Fnc実行処理 = Fnc実行処理_Main()
		Else
			' A store count of 0 shows the message and returns True without processing.
			If gFrm店舗選択.mintTenpo_Max = Nothing Then
				MsgBox("対象店舗が設定されていません。")
				Exit Function
			Else
				With gFrm店舗選択
					' gintTenpo is filled from index 1 and grows by one per selected store, so
					' gintTenpo_max equals the count. For example, selections at positions 0 and 3
					' fill gintTenpo(1) and gintTenpo(2).
					gintTenpo_max = 0
					For intTenpo = 0 To (.mintTenpo_Max - 1)
						If .mudtTENPO_SET(intTenpo).blnTSEL = True Then
							intTenpoCd = .mudtTENPO_SET(intTenpo).intCd
							gintTenpo_max = gintTenpo_max + 1 : ReDim Preserve gintTenpo(gintTenpo_max)
							gintTenpo(gintTenpo_max) = intTenpoCd
						End If
					Next
				End With
				Fnc実行処理 = Fnc実行処理_Main()
			End If
		End If

	End Function

	Private Function Fnc実行処理_Main() As Boolean
		Dim intR_Co As Integer
		Dim intLine As Integer

		Fnc実行処理_Main = True

		' The read count sets the loop range, so gudtSITZM rows 1 through that count are
		' processed.
		intR_Co = CInt(lblRead_Co.Text)

		gintWrite_Co = 0
		gintTouroku_Co = 0

		gobjCommDB.psbログ出力("実行処理開始しました。")

		'---------------------------------------------------------------------
		'Ｐバー表示

		CntFP.mcntFPstrMsg = "実行処理中です。"
		Call CntFP.cntsubFP_Disp(5)
		CntFP.Refresh()

		CntFP.mcntFPintPbar(0) = intR_Co
		CntFP.mcntFPintPbar(1) = 0
		Call CntFP.cntsubFP_Disp(6)

		With gobjSITZ
			.mintKaisya = gintIni会社
			' The staff code comes from the ninth entry of mcntHP_NAME; CLng fails if that text is
			' not numeric.
			.mlngTANTO = CLng(CntHP.mcntHP_NAME(8))
			.mstrPGMID = gstrPGMID
			.mintTNMTNO = gintIni端末
		End With

		' Empties the slip buffer before the first row.
		Call SubData_New()

		'仕入データ更新用データの設定

		For intLine = 1 To intR_Co

			' Rows marked 9 are skipped and later reported as unprocessed. A failed write stops
			' the loop at that row with False.
			If gudtSITZM(intLine).mintERR < 9 Then

				gintWrite_Co = gintWrite_Co + 1

				'ブレイク判定後の処理


				If FncWrite_Item_main(intLine) = True Then
					' The stamp marks when the row entered the buffer; its slip may reach the
					' database on a later row.
					gudtSITZM(intLine).mintSyoriDate = CInt(Format(Now, "yyyyMMdd"))
					gudtSITZM(intLine).mintSyoriTime = CInt(Format(Now, "HHmmss"))
				Else
					Fnc実行処理_Main = False
					Exit For
				End If

			End If

			'件数更新

			If gintWrite_Co Mod 100 = 0 Then
				' Labels refresh when a count is a multiple of 100, including 0. A count that
				' stays at 0 or 100 therefore refreshes on every row.
				lblSyori_Co.Text = Format(gintWrite_Co, "#,##0")
				lblSyori_Co.Refresh()
			End If
			If gintTouroku_Co Mod 100 = 0 Then
				lblTouroku_Co.Text = Format(gintTouroku_Co, "#,##0")
				lblTouroku_Co.Refresh()
			End If

			CntFP.mcntFPintPbar(1) = intLine
			Call CntFP.cntsubFP_Disp(6)

		Next intLine

		'最終更新

		If Fnc実行処理_Main = True AndAlso gintWriteLine > 0 Then
			' The last buffered slip is written here; without this the final group of rows would
			' never be stored.
			Fnc実行処理_Main = FncSITZ_Write()
			Call SubData_New()
		End If

		'---------------------------------------------------------------------
		'Ｐバー表示

		lblSyori_Co.Text = Format(gintWrite_Co, "#,##0")
		lblTouroku_Co.Text = Format(gintTouroku_Co, "#,##0")

		CntFP.mcntFPstrMsg = ""
		Call CntFP.cntsubFP_Disp(5)
		CntFP.Refresh()

		'後処理

		If Fnc実行処理_Main = True Then
			' Output files are written and the source deleted only if every write succeeded.
			Fnc実行処理_Main = Fnc実行後処理()
		End If

		If Fnc実行処理_Main = True Then
			' In auto-run there is no message box; the form is closed by Shown after its last log line.
			If gblnAutoRun = False Then
				MsgBox("実行処理を終了しました。")
				gobjCommDB.psbログ出力("実行処理を終了しました。")
			Else
				gobjCommDB.psbログ出力("実行処理を終了しました。")
			End If
		Else
			If gblnAutoRun = False Then
				MsgBox("実行中にエラーが発生しました。")
				gobjCommDB.psbログ出力("実行中にエラーが発生しました。")
			Else
				gobjCommDB.psbログ出力("実行中にエラーが発生しました。")
			End If
		End If

		' Runs on both success and failure.
		Fkey(12) = False : Call subFkey_Function()

	End Function

	'********************************************************************
	'機能:ブレイク前処理（項目データセット処理）
	'引数:なし
	'戻値:
	'機能:
	'********************************************************************
	Private Function FncWrite_Item_main(ByVal intLine As Integer) As Boolean

		FncWrite_Item_main = True

		' The row's keys are copied to globals so SubSITZM_Syori can save them as the previous
		' keys once the row is added.
		gintGYO = gudtSITZM(intLine).mintGYO
		gintData_SDATE = gudtSITZM(intLine).mintSDATE
		gintData_TENPO = gudtSITZM(intLine).mintTENPO
		gintData_KUBN = gudtSITZM(intLine).mintKUBN
		gintData_SIIRE = gudtSITZM(intLine).mintSIIRE
		gintData_DENP = gudtSITZM(intLine).mintDENP

		'行内容が999の場合は、金額等の計算を行わずにヘッダーにおとす
		If gudtSITZM(intLine).mintGYO = 999 Then

			' A 999 row joins whatever is buffered, and the slip is written at once with no key or
			' size check.
			SubSITZM_Syori(intLine)
			Call subSITZT_Set(intLine)     '最終更新データ設定

			FncWrite_Item_main = FncSITZ_Write()

			Call SubData_New()

		ElseIf gintWriteLine > (gintSIDENGYO - 1) Then

			'対象物件のデータ数が伝票件数をオーバーしている場合は、その前でブレイク
			Call subSITZT_Set(intLine)     '最終更新データ設定

			' When the buffer already holds gintSIDENGYO rows, the slip is written first. For
			' example, a limit of 10 makes the 11th row start a new slip.
			FncWrite_Item_main = FncSITZ_Write()

			Call SubData_New()

			SubSITZM_Syori(intLine)

		ElseIf gintWriteLine > 0 Then
			' A change in sale date, store, kind, supplier or slip number against the previous row
			' closes the buffered slip first.
			If gintData_SDATE <> gintBack_SDATE Or gintData_TENPO <> gintBack_TENPO Or _
			gintData_KUBN <> gintBack_KUBN Or gintData_SIIRE <> gintBack_SIIRE Or gintData_DENP <> gintBack_DENP Then

				Call subSITZT_Set(intLine)     '最終更新データ設定

				' The row is still added after the reset if the write failed; the caller stops on
				' the False result.
				FncWrite_Item_main = FncSITZ_Write()

				Call SubData_New()

				SubSITZM_Syori(intLine)

			Else

				SubSITZM_Syori(intLine)

			End If

		Else
			' An empty buffer takes the row with no break check.
			SubSITZM_Syori(intLine)
		End If

	End Function

	'********************************************************************
	'機能:ブレイク前処理
	'引数:なし
	'戻値:
	'機能:
	'********************************************************************
	Private Sub SubSITZM_Syori(ByVal intLine As Integer)

		' The count is raised before subSITZM_Set, so that routine sees a count that includes this
		' row.
		gintWriteLine = gintWriteLine + 1
		Call subSITZM_Set(intLine) '変数セット

		' FncWrite_Item_main compares the next row against these keys; SubData_New does not clear
		' them.
		gintBack_SDATE = gintData_SDATE
		gintBack_TENPO = gintData_TENPO
		gintBack_KUBN = gintData_KUBN
		gintBack_SIIRE = gintData_SIIRE
		gintBack_DENP = gintData_DENP

		Exit Sub

	End Sub

	'********************************************************************
	'機能:ブレイク後処理
	'引数:なし
	'戻値:
	'機能:
	'********************************************************************
	Private Sub SubData_New()

		' ReDim to -1 leaves gudtM with no elements, and a zero gintWriteLine makes the next row
		' start a new slip.
		gintWriteLine = 0
		ReDim gudtM(-1)

		'Ｔの初期化
		With gudtT
			' gudtT starts each slip with intGYO 999 and all totals zeroed.
			.intGYO = 999       '行番号
			.lngTANTO = 0       '担当者
			.decTKOSU = 0       '個数計
			.decTDKEI = 0       '伝票計
			.decTDKEIS = 0       '伝票計消費税
			.decTDKEIN = 0       '伝票計消費税
			.decTUKEI = 0       '売場計
			.decTUKEIS = 0       '売場計消費税
			.decTUKEIN = 0       '売場計消費税
			.decSZEI_TAISYO_D = 0 '諸税対象額伝票合計
			.decSZEI_TAISYO_U = 0 '諸税対象額売上計
			.decUZEI_TAISYO_D = 0 '売上税対象額伝票計
			.decUZEI_TAISYO_U = 0 '売上税対象額売上計
			.decHZEI_TAISYO_D = 0 '非課税対象額伝票計
			.decHZEI_TAISYO_U = 0 '非課税対象額売上計
			.decNEBIKI = 0      '値引額
			.decSORYO = 0       '送料
			.decTAXKIN = 0      '合計税額
			.intITAK = 0        '板区分
			.decSKEI = 0        '請求計
			.lngTEGATA = 0      '手形額
			.intTEDATE = 0      '手形期日
			.decTESURYO = 0     '手形割引料
			.lngZAN = 0         '残額
			.strMEMO = ""       'メモ
			.intDENPR = 0       '伝票率
		End With

		'Ｍの初期化

		''キー
		With gudtKEY
			' Only the company key keeps a value; the other key parts are zeroed.
			.intKAISYA = gintIni会社        'キー１
			.intS_DATE = 0      'キー２
			.intTENPO = 0       'キー３
			.intKUBN = 0        'キー４
			.intSIIRE = 0       'キー５
			.intSEQ = 0         'キー６
			.intDDATE = 0       'キー２７
			.intDENP = 0        'キー７
			.intCYOUAI = 0      '調合区分
		End With

	End Sub
End Class
