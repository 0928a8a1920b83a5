' Copies one CSV field into the import row picked by intLine, using the column number intXml to
' choose which member receives it, and validates the value as it goes. Column definitions in
' gudt項目Data supply the display name used in error text and a per-column check flag that turns
' master lookups and total checks on or off. A failed check never stops the import here: it sets
' the row's mintERR and appends the column name plus a tag to mstrErr, so one row can collect
' several errors. Some checks read members filled by other columns of the same row, so they rely
' on those columns having been stored first.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient

Partial Public Class CsvImportForm
	Inherits System.Windows.Forms.Form

	'=====================================================================================
	'   機能　：ＣＳＶデータセット()
	'   構文　：Function(i_line as Integer, i_xml as integer, i_data as string ) As boolean
	'
	'   開始日：2006/11/02
	'   備考　：
	'=====================================================================================
	Private Function FncCSV_Data_Set(ByVal intLine As Integer, ByVal intXml As Integer, ByVal strData As String) As Boolean

		' blnReturn is never changed, so the result is always True; a non-numeric or out-of-range
		' field makes CInt, CLng or CDec throw, and that exception is not caught in this function.
		Dim blnReturn As Boolean = True
		Dim strName As String = ""
		Dim intCheckFlag As Integer = 0

		' Codes 90 and above are control entries with no column definition, so for them the name
		' stays empty and the check flag stays 0.
		If intXml < 90 Then
			strName = gudt項目Data(intXml).strName.Trim
			intCheckFlag = gudt項目Data(intXml).intCheck
		End If

		' Every assignment goes into the shared row gudtSITZM(intLine); a column number with no
		' matching Case is ignored and leaves the row unchanged.
		With gudtSITZM(intLine)
			Select Case intXml
				Case 2	'発注日付
					.mintSDATE = CInt(strData.Trim)  '発注日付

					If intCheckFlag = 1 Then
						If FncDate_Check(.mintSDATE) = False Then
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strName & "(DATE)"
						End If
					End If

					' When column 8 is not in use, the receipt date copies the order date; when it
					' is in use, Case 8 later overwrites this with its own value.
					If gudt項目Data(8).intFlag = 0 Then	'入荷日付
						.mintDDATE = .mintSDATE         '入荷日付が未設定なら発注日付
					End If

				Case 3	'店番
					.mintTENPO = CInt(strData.Trim)             '店番

					If intCheckFlag = 1 Then
						If FncTenpo_Check(.mintTENPO) = False Then
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strName & "(" & .mintTENPO & ")"
						End If
					End If

				Case 4	'区分
					.mintKUBN = CInt(strData.Trim)              '区分
					' Category values other than 1 and 2 are rejected whatever the check flag
					' says, with error code 9 rather than gintERRType.
					If .mintKUBN = 1 Or .mintKUBN = 2 Then
					Else
						.mintERR = 9
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 6	'発注仕入先
					.mintSIIRE = CInt(strData.Trim)             '発注仕入先

					If intCheckFlag = 1 Then
						If FncSiire_Check(.mintSIIRE) = False Then
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strName & "(" & .mintSIIRE & ")"
						End If
					End If

				Case 8	'入荷日付 
					.mintDDATE = CInt(strData.Trim)             '入荷日付

					If intCheckFlag = 1 Then
						If FncDate_Check(.mintDDATE) = False Then
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strName & "(DATE)"
						End If
					End If

				Case 9	'伝票
					.mintDENP = CInt(strData.Trim)              '伝票

				Case 10	'行
					.mintGYO = CInt(strData.Trim)               '行

				Case 12	'担当者
					.mlngTANTO = CLng(strData.Trim)             '担当者

					If intCheckFlag = 1 Then
						If FncTanto_Check(.mlngTANTO) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mlngTANTO & ")"
						End If
					End If

				Case 13	'メーカー
					.mintMaker = CInt(strData.Trim)             'メーカー

					If intCheckFlag = 1 Then
						If FncMaker_Check(.mintMaker) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintMaker & ")"
						End If
					End If

				Case 14	'部門
					.mintBUMON = CInt(strData.Trim)             '部門

					If intCheckFlag = 1 Then
						If FncBumon_Check(.mintBUMON) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintBUMON & ")"
						End If
					End If

				Case 15	'ＪＡＮ
					' A JAN of zero or less skips every check below, so it is stored without any
					' error.
					.mlngJAN = CLng(strData.Trim)            'ＪＡＮ
					'マスタ存在チェック=============================================
					If .mlngJAN > 0 Then

						' The format check runs regardless of the check flag; only the master
						' existence lookup below honours it.
						gobjJan.mlngInJAN = .mlngJAN
						If gobjJan.fncＪＡＮ_Chk = False Then								'形式チェック
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mlngJAN & ")"
						Else
							' The lookup uses the store number from column 3, so that column must
							' already be set for this row; otherwise mintTENPO still holds
							' whatever value the row had before.
							gobjSyohn.mintKaisya = gintIni会社
							gobjSyohn.mintTenpo = .mintTENPO					'店番
							gobjSyohn.mlngCd = .mlngJAN

							If gobjSyohn.fncSyohn_Check_NoDelete = False Then		'除売、解売含むマスタに存在する？
								If intCheckFlag = 1 Then
									.mintERR = gintERRType
									.mstrErr = .mstrErr & "," & strName & "(" & .mlngJAN & ")"
								End If
							End If
						End If

					End If

				Case 16	'特売商品
					.mintTOKUBAI = CInt(strData.Trim)           '特売商品

					' Only 0 and 1 pass; like the other coded-value checks, this one ignores the
					' check flag.
					If .mintTOKUBAI = 0 Or .mintTOKUBAI = 1 Then
					Else
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 17	'発注方法
					.mintHAHOU = CInt(strData.Trim)             '発注方法

					If .mintHAHOU = 0 Or .mintHAHOU = 1 Or .mintHAHOU = 2 Then
					Else
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 18	'移管フラグ
					.mintITAK = CInt(strData.Trim)              '移管フラグ

					If .mintITAK = 0 Or .mintITAK = 1 Then
					Else
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 20	'個数
					.mdecKOSU = CDec(strData.Trim)              '個数

				Case 21	'単価
					.mdecDKIN = CDec(strData.Trim)              '単価

				Case 22	'単価Ｓ
					.mdecDKINS = CDec(strData.Trim)             '単価Ｓ

				Case 23	'単価Ｎ
					.mdecDKINN = CDec(strData.Trim)             '単価Ｎ

				Case 24	'売上単価
					.mdecUKIN = CDec(strData.Trim)              '売上単価

				Case 25	'売上単価Ｓ
					.mdecUKINS = CDec(strData.Trim)             '売上単価Ｓ

				Case 26	'売上単価Ｎ
					.mdecUKINN = CDec(strData.Trim)             '売上単価Ｎ

				Case 27	'単価計
					.mdecDKEI = CDec(strData.Trim)             '単価計

					If intCheckFlag = 1 Then
						' The total must equal quantity times unit price exactly, using the column
						' 20 and 21 values already stored. For example, KOSU 3 and DKIN 120.5 give
						' 361.5, so a file total of 361 is flagged. Decimal arithmetic means no
						' rounding tolerance applies.
						If (.mdecKOSU * .mdecDKIN) <> .mdecDKEI Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 28	'単価計Ｓ
					.mdecDKEIS = CDec(strData.Trim)            '単価計Ｓ

					If intCheckFlag = 1 Then
						' Same exact-product rule as column 27, paired with the column 22 unit
						' price.
						If (.mdecKOSU * .mdecDKINS) <> .mdecDKEIS Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 29	'単価計Ｎ
					.mdecDKEIN = CDec(strData.Trim)            '単価計Ｎ

					If intCheckFlag = 1 Then
						If (.mdecKOSU * .mdecDKINN) <> .mdecDKEIN Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 30	'売上単価計
					.mdecUKEI = CDec(strData.Trim)              '売上単価計

					If intCheckFlag = 1 Then
						' The sales totals in columns 30 to 32 follow the same rule, each against
						' its own sales unit price from columns 24 to 26.
						If (.mdecKOSU * .mdecUKIN) <> .mdecUKEI Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 31	'売上単価計Ｓ
					.mdecUKEIS = CDec(strData.Trim)             '売上単価計Ｓ

					If intCheckFlag = 1 Then
						If (.mdecKOSU * .mdecUKINS) <> .mdecUKEIS Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 32	'売上単価計Ｎ
					.mdecUKEIN = CDec(strData.Trim)             '売上単価計Ｎ

					If intCheckFlag = 1 Then
						If (.mdecKOSU * .mdecUKINN) <> .mdecUKEIN Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(C)"
						End If
					End If

				Case 41	'品番
					.mstrHINBAN = strData.Trim				'品番

				Case 42	'色
					.mintCOLONO = CInt(strData.Trim)        '色

					If intCheckFlag = 1 Then
						' Colour, size and season codes are all checked through FncSName_Check,
						' each with its own first argument.
						If FncSName_Check(8, .mintCOLONO) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintCOLONO & ")"
						End If
					End If

				Case 43	'サイズ
					.mintSIZENO = CInt(strData.Trim)          'サイズ

					If intCheckFlag = 1 Then
						If FncSName_Check(6, .mintSIZENO) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintSIZENO & ")"
						End If
					End If

				Case 44	'季節
					.mintKISETU = CInt(strData.Trim)          '季節

					If intCheckFlag = 1 Then
						If FncSName_Check(3, .mintKISETU) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintKISETU & ")"
						End If
					End If

				Case 54	'直接発注調整仕入先
					.mintTYOUAI = CInt(strData.Trim)      '直接発注調整仕入先

					If intCheckFlag = 1 Then
						' The adjustment supplier goes through the same supplier check as column
						' 6.
						If FncSiire_Check(.mintTYOUAI) = False Then
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strName & "(" & .mintTYOUAI & ")"
						End If
					End If

				Case 55	'カラーランク
					.mstrCOLOR = strData.Trim            'カラーランク

				Case 56	'サイズランク
					.mstrSSIZE = strData.Trim            'サイズランク

				Case 57	'税区分
					'内部コード(0=外,1=内,2=非,9無)
					.mintTAXKUBN = CInt(strData.Trim)            '税区分

					If .mintTAXKUBN = 0 Or .mintTAXKUBN = 1 _
					 Or .mintTAXKUBN = 2 Or .mintTAXKUBN = 9 Then
					Else
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 58	'税込更新
					.mintZKOUSIN = CInt(strData.Trim)            '税込更新

					If .mintZKOUSIN = 0 Or .mintZKOUSIN = 1 Then
					Else
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strName & "(C)"
					End If

				Case 59	'値引
					.mdecNEBIK = CDec(strData.Trim)            '値引

				Case 60	'送料
					.mdecSORYO = CDec(strData.Trim)            '送料

				Case 61	'税込金額
					.mdecTAXKIN = CDec(strData.Trim)            '税込金額


				Case 90	'エラーフラグ
					.mintERR = gintERRType

				Case 91	'エラーメッセージ
					' Unlike the other error texts, the raw field text is appended with no column
					' name, since no definition is read for codes 90 and up.
					.mstrErr = .mstrErr & "," & strData
				Case 92	'初期エラーフラグー
					' Code 92 forces error code 9 while code 90 uses gintERRType; neither one adds
					' message text.
					.mintERR = 9
			End Select

		End With

		Return blnReturn

	End Function

End Class
