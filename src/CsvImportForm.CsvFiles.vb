' Reads an input CSV file into the row table gudtSITZM, checking each field against the item
' definitions in gudt項目Data, and writes the rows that carry an error back out as a CSV report.
' Reading runs from FncCSV読込処理 through FncCSV読込処理_GO, which feeds each data line to
' FncCSV_Data_処理, which runs the numeric, zero and size checks of FncCSV_Data_Check_Main on every
' mapped column. Each row is then counted into gintOK_Co, gintOKNG_Co or gintNG_Co by its mintERR
' value. ExportCsv needs that table filled first: after gobjCommDB's output dialog succeeds it
' writes a header line, a column-title line and one line per error row. Both paths share the CntFP
' panel for messages and progress, and use row indexes from 1 upward, leaving element 0 unused.
Imports System.Data.OracleClient
Imports System.IO
Imports System.Text
Imports cls共通処理

Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------
    'ファンクション名    ：　ExportCsv
    '機能              ： 　ＣＳＶ書出し
    '返り値            ：
    '機能説明          ：　現在のデータをＣＳＶで書出し
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Sub ExportCsv()

        Dim intStatus As Integer

        With gobjCommDB
            ' FncGET_MSG fills mstrMsg_1 only when it returns True, so the panel text changes only
            ' then; the cntsubFP_Disp(5) call that follows each message change in this file puts
            ' it on the panel.
            If .FncGET_MSG(26, 26) = True Then
                CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With

        CntFP.cntsubFP_Disp(5)

        ' Both full-width and half-width spaces are stripped from gHeaderTitle, so a title "A B"
        ' becomes "AB" before the suffix is added.
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"
        ' With the setting at 1 the dialog opens in the folder of the last export; that folder is
        ' updated only after a complete export.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        ' Default file name, e.g. title "AB" and gstrPGMID "P01" give "AB_P01.csv".
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & _
                                        gstrPGMID & ".csv"

        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"

        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        ' The dialog's outcome is not returned; it is read from mintCSV_Write_Status on the next
        ' line.
        gobjCommDB.pfcCSV_Write_Main()
        intStatus = gobjCommDB.mintCSV_Write_Status

        'Status(0:成功、１：エラー、２．キャンセル、3:中断)
        If intStatus = 0 Then

            ' Header and detail are written in this order, and a failure in either stops the
            ' export without the completion message; the failing step has already shown its own
            ' message box.
            If fncCSV_Write_Head() = True Then

                If fncCSV_Write_Item() = True Then
                    With gobjCommDB
                        If .FncGET_MSG(27, 27) = True Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    CntFP.cntsubFP_Disp(5)

                    ' Remembering the path only here means a cancelled or failed export never
                    ' changes the starting folder.
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                End If
            End If
        ElseIf intStatus = 1 Then

            With gobjCommDB
                If .FncGET_MSG(21, 21) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf intStatus = 2 Then
            With gobjCommDB
                If .FncGET_MSG(23, 23) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        Else
            ' Status 3 and any unexpected value both end here.
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        End If

    End Sub


    '----------------------------------------------------------------------
    'ファンクション名    ：　fncCSV_Write_Head
    '機能              ： 　項目名
    '返り値            ：
    '機能説明          ：　現在のデータをＣＳＶで書出し
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Function fncCSV_Write_Head() As Boolean

        Dim strBuf As String

        ' First output line: the stripped title plus the program ID in brackets, ended by
        ' vbNewLine.
        strBuf = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbNewLine

        ' This is the only write in this file that passes False as the second argument; every
        ' later line passes True.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strBuf) = True Then

            '項目タイトル
            If fncCSV_Write_Title() = True Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If

        Else

            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            fncCSV_Write_Head = False
        End If

    End Function

    '----------------------------------------------------------------------
    'ファンクション名    ：　fncCSV_Write_Title
    '機能              ： 　項目タイトル
    '返り値            ：
    '機能説明          ：　現在のデータをＣＳＶで書出し
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Function fncCSV_Write_Title() As Boolean

        Dim strBuf As String
        Dim intCol As Integer

        strBuf = ""
        intCol = 0

        ' Only element 0 of the header definitions is used; each of the eight names is followed by
        ' a comma, so the line ends with a trailing comma.
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm1 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm2 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm3 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm4 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm5 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm6 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm7 & ","
        strBuf = strBuf & gudt帳票ヘッダー項目Data(intCol).mstrHeaderNm8 & ","

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strBuf) = True Then
            fncCSV_Write_Title = True
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Title = False
        End If

    End Function
    '----------------------------------------------------------------------
    'ファンクション名    ：　fncCSV_Write_Item
    '機能              ： 　明細部
    '返り値            ：
    '機能説明          ：　現在のデータをＣＳＶで書出し
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Function fncCSV_Write_Item() As Boolean

        Dim strData As String

        Dim intRow As Integer

        intRow = 0

        fncCSV_Write_Item = True

        ' The maximum is Length - 1 because rows occupy indexes 1 upward and element 0 is unused.
        CntFP.mcntFPintPbar(0) = gudtSITZM.Length - 1
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)

        For intRow = 1 To gudtSITZM.Length - 1

            strData = ""


            With gudtSITZM(intRow)
                ' Rows with mintERR 0 are skipped, so the report holds only failed rows; 9 is
                ' labelled as unprocessed, any other non-zero value as a processing error.
                If .mintERR <> 0 Then

                    ' The first column is the row index in gudtSITZM, which matches the data-line
                    ' count assigned while reading, not the physical file line when header lines
                    ' were skipped.
                    strData = strData & Format(intRow, "#0") & ","
                    strData = strData & Format(.mintSDATE, "#0") & ","
                    strData = strData & Format(.mintTENPO, "#0") & ","
                    strData = strData & Format(.mintSIIRE, "#0") & ","
                    strData = strData & Format(.mintDENP, "#0") & ","
                    strData = strData & Format(.mintGYO, "#0") & ","
                    strData = strData & Format(.mlngJAN, "#0") & ","

                    If .mintERR = 9 Then
                        strData = strData & "未処理エラー,"
                    Else
                        strData = strData & "処理エラー,"
                    End If

                    strData = strData & .mstrErr & ","

                    ' The first failed write ends the export with False; lines already written are
                    ' left in the file.
                    If FncCSV_Write(strData) = False Then
                        fncCSV_Write_Item = False
                        Exit Function
                    End If

                    '完了報告
                    CntFP.mcntFPintPbar(1) = intRow
                    CntFP.cntsubFP_Disp(6)

                End If
            End With
        Next


        '完了報告
        CntFP.mcntFPintPbar(1) = intRow - 1
        ' After the loop intRow is one past its last value, so the bar just set equals the
        ' maximum: with Length 5 the loop runs 1 to 4, exits at 5 and the bar shows 4; with Length
        ' 1 it shows 0.
        CntFP.cntsubFP_Disp(6)
        Me.CntFP.Refresh()

    End Function
    '----------------------------------------------------------------------
    'ファンクション名    ：　FncCSV_Write
    '機能              ： 　CSV書出し
    '返り値            ：
    '機能説明          ：
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Function FncCSV_Write(ByVal strData As String) As Boolean

        ' Starts as True and is cleared only when pfcCSV_Write_Item reports failure.
        FncCSV_Write = True

        'CSVデータ出力
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) = True Then
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            FncCSV_Write = False
        End If

    End Function


    '----------------------------------------------------------------------
    'ファンクション名    ：　FncCSV読込処理
    '機能              ： 　ＣＳＶファイル読込み
    '返り値            ：
    '機能説明          ：　現在のデータをＣＳＶで読込て更新
    '引数              ：
    'ステータス        ：
    'メモ              ：
    '----------------------------------------------------------------------
    Private Function FncCSV読込処理() As Boolean

        Dim blnOK As Boolean

        blnOK = True

        CntFP.mcntFPstrMsg = "ＣＳＶファイル読込処理中です。"
        CntFP.cntsubFP_Disp(5)

        Me.CntFP.Refresh()

        gobjCommDB.psbログ出力("読込処理開始しました。")

        ' The option chooses the error type stored in gintERRType: 9 when rbnERROff is checked,
        ' otherwise 1.
        If rbnERROff.Checked = True Then
            gintERRType = 9
        Else
            gintERRType = 1
        End If

        '明細データクリア

        gdtbDenpGyo.Clear()

        ' The held Fs_READ handle must be closed first: File.Open with ReadWrite and no FileShare
        ' argument opens without sharing, so the StreamReader in FncCSV読込処理_GO could not open the
        ' file while it is held.
        If FncFile_Check() = True Then

            Call Fs_READ.Close()

            '読込処理
            blnOK = FncCSV読込処理_GO()

            ' These final labels use "#0" and overwrite the "#,##0" values shown during reading,
            ' so 1234 shows as "1234" here.
            OkCountLabel.Text = Format(gintOK_Co, "#0")
            lblOKNG_Co.Text = Format(gintOKNG_Co, "#0")
            NgCountLabel.Text = Format(gintNG_Co, "#0")

            gobjCommDB.psbログ出力("読込処理正常件数 ," & Format(gintOK_Co, "#0") & "件")
            gobjCommDB.psbログ出力("読込処理処理エラー件数 ," & Format(gintOKNG_Co, "#0") & "件")
            gobjCommDB.psbログ出力("読込処理未処理エラー件数 ," & Format(gintNG_Co, "#0") & "件")

            ' The file is reopened without sharing and the flag set so the form keeps it locked
            ' after reading; the failure branch below relies on these flags to know which streams
            ' to close.
            Fs_READ = File.Open(gstrReadFile, FileMode.Open, FileAccess.ReadWrite)
            gblnRead_File_Lock = True
        Else
            ' Each held stream is closed once and its flag cleared, so a later close does not run
            ' on an already closed stream.
            If gblnRead_File_Lock = True Then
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
            blnOK = False
        End If

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

        Me.CntFP.Refresh()

        FncCSV読込処理 = blnOK

    End Function
    '--------------------------------------------------------
    'ファンクション名  Private Function FncCSV読込処理_GO() As Boolean
    '機能              CSV読込処理
    '返り値            なし
    '引数              なし
    '機能説明          CSV読込処理
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncCSV読込処理_GO() As Boolean
        Dim blnOK As Boolean

        Dim strReadBuff As String

        Dim SR As StreamReader

        Dim strData() As String
        Dim intLine As Integer

        blnOK = True

        ' Encoding.Default reads with the system's ANSI code page.
        SR = New StreamReader(gstrReadFile, Encoding.Default)

        Dim intRead As Integer

        intRead = 0
        intLine = 0

        gintOK_Co = 0
        gintOKNG_Co = 0
        gintNG_Co = 0

        ' Resets the table to the single unused element; FncCSV_Data_処理 grows it one row per data
        ' line.
        ReDim gudtSITZM(0)

        '件数
        CntFP.mcntFPintPbar(0) = lblRead_Co.Text.Trim
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        Me.CntFP.Refresh()

        While SR.Peek <> -1
            strReadBuff = SR.ReadLine

            ' A plain split on commas: quoted fields containing commas are split too, and quotes
            ' are removed only later, per field.
            strData = Split(strReadBuff, ",", , CompareMethod.Binary)
            intLine = intLine + 1

            If intLine = 1 Then

                '種別
                If gint1LineFlag > 0 And intLine = 1 And gstr種別 <> "" Then

                    ' A type mismatch stops reading before any row is stored; the loop exit still
                    ' reaches SR.Close.
                    If strData(0).Trim = gstr種別.Trim Then
                    Else
                        MsgBox("ファイルの種別が違います。")
                        blnOK = False
                        Exit While
                    End If
                End If

                If gint1LineFlag > 0 Or gint2LineFlag > 0 Then

                Else
                    intRead = intRead + 1
                    ' intRead counts only data lines, so it is both the row's index in gudtSITZM
                    ' and the value shown on the progress bar.
                    Call FncCSV_Data_処理(strReadBuff, intRead)

                End If

            End If

            If intLine = 2 Then
                If gint1LineFlag > 0 And intLine = 2 And gint2LineFlag > 0 Then

                Else
                    intRead = intRead + 1
                    Call FncCSV_Data_処理(strReadBuff, intRead)
                End If

            End If

            If intLine > 2 Then
                intRead = intRead + 1
                Call FncCSV_Data_処理(strReadBuff, intRead)
            End If

            ' Labels are refreshed every 100th data row to keep the form responsive without
            ' redrawing on every line.
            If intRead Mod 100 = 0 Then
                OkCountLabel.Text = Format(gintOK_Co, "#,##0")
                lblOKNG_Co.Text = Format(gintOKNG_Co, "#,##0")
                NgCountLabel.Text = Format(gintNG_Co, "#,##0")
                OkCountLabel.Refresh()
                lblOKNG_Co.Refresh()
                NgCountLabel.Refresh()
            End If

            CntFP.mcntFPintPbar(1) = intRead
            CntFP.cntsubFP_Disp(6)

        End While

        SR.Close()
        OkCountLabel.Text = Format(gintOK_Co, "#,##0")
        lblOKNG_Co.Text = Format(gintOKNG_Co, "#,##0")
        NgCountLabel.Text = Format(gintNG_Co, "#,##0")
        OkCountLabel.Refresh()
        lblOKNG_Co.Refresh()
        NgCountLabel.Refresh()

        ' Returns False only for a type mismatch; row errors do not affect it, and the return of
        ' FncCSV_Data_処理 is not used.
        FncCSV読込処理_GO = blnOK

    End Function
    '--------------------------------------------------------
    'ファンクション名  Private Function FncCSV_Data_処理(ByVal strData As String, ByVal intLine As Integer) As Boolean
    '機能              CSVデータ処理
    '返り値            なし
    '引数              なし
    '機能説明          取得したCSVの値を格納
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncCSV_Data_処理(ByVal strData As String, ByVal intLine As Integer) As Boolean
        Dim strTmp() As String
        Dim X As Integer
        Dim Y As Integer
        Dim blnOK As Boolean


        blnOK = True

        ' ReDim Preserve keeps earlier rows; since intRead rises by one per call, each call adds
        ' exactly one element.
        ReDim Preserve gudtSITZM(intLine)


        strTmp = Split(strData, ",", , CompareMethod.Binary)

        ' A line with fewer fields than gintMax_SITZMcolam is rejected whole, e.g. 8 fields
        ' against a required 10 records "全体長(8)"; extra fields beyond the required count are
        ' ignored.
        If strTmp.Length < gintMax_SITZMcolam Then
            Call FncCSV_Data_Set(intLine, 92, "9")
            Call FncCSV_Data_Set(intLine, 91, "全体長(" & strTmp.Length & ")")
            blnOK = False
        Else
            '仕入先固定
            gudtSITZM(intLine).mintSIIRE = gintKoteiSiire
            ' For each 0-based CSV column X, every item from 2 to 150 flagged 1 whose 1-based
            ' intColam equals X + 1 is checked, so one column can feed several items.
            For X = 0 To gintMax_SITZMcolam - 1

                For Y = 2 To 150
                    If gudt項目Data(Y).intFlag = 1 AndAlso _
                       gudt項目Data(Y).intColam = X + 1 Then

                        ' FncCSV_Data_Check_Main returns True on every path, so field faults are
                        ' recorded through items 90 and 91 and the scan carries on over all
                        ' columns; double quotes anywhere in the field are removed first.
                        If FncCSV_Data_Check_Main(intLine, Y, Replace(strTmp(X), ControlChars.Quote, "")) = True Then
                        Else
                            blnOK = False
                            Exit For
                        End If
                    End If
                Next Y
                If blnOK = False Then
                    Exit For
                End If
            Next
        End If

        With gudtSITZM(intLine)

            ' With gintInsert_Gyo_Type 1 the supplier, slip and line numbers are checked; a
            ' failure for 100, 5 and 3 records "100:[5-3](GYO)". This also runs for rows rejected
            ' for length, whose fields were not loaded.
            If gintInsert_Gyo_Type = 1 Then

                If FncGyo_Check_Main(.mintSIIRE, .mintDENP, .mintGYO) = True Then
                Else
                    FncCSV_Data_Set(intLine, 92, "9")
                    FncCSV_Data_Set(intLine, 91, Format(gudtSITZM(intLine).mintSIIRE, "0") & _
                                                    ":[" & Format(gudtSITZM(intLine).mintDENP, "0") & _
                                                    "-" & Format(gudtSITZM(intLine).mintGYO, "0") & "](GYO)")
                End If
            End If
        End With


        ' Rows still at mintERR 0 get the lookup calls, with subBUMON_Data_GET only when
        ' mintTAXKUBN is 9; 1 counts as a processing error and any other value as unprocessed.
        If gudtSITZM(intLine).mintERR = 0 Then

            '摘要取得処理

            Call subSyohn_Data_GET(intLine)


            If gudtSITZM(intLine).mintTAXKUBN = 9 Then

                Call subBUMON_Data_GET(intLine)

            End If

            Call subSIIRE_Data_GET(intLine)


            Call subDKINUKIN_SYORI(intLine)

            gintOK_Co = gintOK_Co + 1
        ElseIf gudtSITZM(intLine).mintERR = 1 Then
            gintOKNG_Co = gintOKNG_Co + 1
        Else
            gintNG_Co = gintNG_Co + 1
        End If

        FncCSV_Data_処理 = blnOK

    End Function

    '--------------------------------------------------------
    'ファンクション名  Private Function FncCSV_Data_Check_Main(ByVal intLine As Integer, _
    'ByVal intXml As Integer, ByVal strData As String) As Boolean
    '機能              CSVデータチェック
    '返り値            なし
    '引数              なし
    '機能説明          取得したCSVの値を格納
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncCSV_Data_Check_Main(ByVal intLine As Integer, _
                                            ByVal intXml As Integer, _
                                            ByVal strData As String) As Boolean

        Dim strName As String
        Dim intByte As Integer
        Dim intNumeric As Integer
        Dim intZero As Integer
        Dim intNull As Integer

        Dim blnOK As Boolean


        blnOK = True

        ' The definition for item intXml supplies the display name and the numeric, zero, size and
        ' null settings used below.
        strName = gudt項目Data(intXml).strName.Trim
        intNumeric = gudt項目Data(intXml).intNumeric
        intZero = gudt項目Data(intXml).intZero
        intByte = gudt項目Data(intXml).intByte
        intNull = gudt項目Data(intXml).intNull


        ' In Visual Basic an empty string compares equal to Nothing, so an empty field becomes " "
        ' for text items and "0" for numeric ones; a numeric item with the zero setting then fails
        ' with (Z).
        If strData = Nothing Then
            If intNumeric = 0 Then
                strData = " "
            Else
                strData = "0"
            End If
        End If

        ' Checks run in order numeric, zero, size; the first failure sets item 90 to "1" with the
        ' item name and N, Z or B, and the value is stored only when all three pass.
        If FncNumeric_check(strData, intNumeric) = True Then
            If FncZero_check(strData, intZero, intNumeric) = True Then
                If FncByte_check(strData, intByte, intNumeric) = True Then
                    FncCSV_Data_Set(intLine, intXml, strData)
                Else
                    Call FncCSV_Data_Set(intLine, 90, "1")
                    Call FncCSV_Data_Set(intLine, 91, strName & "(B)")

                End If
            Else
                Call FncCSV_Data_Set(intLine, 90, "1")
                Call FncCSV_Data_Set(intLine, 91, strName & "(Z)")

            End If
        Else
            Call FncCSV_Data_Set(intLine, 90, "1")
            Call FncCSV_Data_Set(intLine, 91, strName & "(N)")

        End If

        FncCSV_Data_Check_Main = blnOK

    End Function
    '--------------------------------------------------------
    'ファンクション名  Private Function FncNumeric_check(ByVal strData As String, _
    'ByVal intNumeric As Integer) As Boolean
    '機能              CSVデータチェック
    '返り値            なし
    '引数              なし
    '機能説明          取得したCSVの値を格納
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncNumeric_check(ByVal strData As String, _
                                            ByVal intNumeric As Integer) As Boolean
        Dim blnOK As Boolean

        blnOK = True

        ' Only numeric items are tested; text items always pass here.
        If intNumeric = 1 Then

            If IsNumeric(strData) = True Then
            Else
                blnOK = False
            End If

        End If

        FncNumeric_check = blnOK

    End Function
    '--------------------------------------------------------
    'ファンクション名  Private Function FncZero_check(ByVal strData As String, ByVal intZero As Integer) As Boolean
    '機能              CSVデータチェック
    '返り値            なし
    '引数              なし
    '機能説明          取得したCSVの値を格納
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncZero_check(ByVal strData As String, ByVal intZero As Integer, _
    ByVal intNumeric As Integer) As Boolean
        Dim blnOK As Boolean

        blnOK = True

        If intNumeric = 1 Then
            If intZero = 1 Then
                ' Runs only after the numeric check passed; CLng rounds, so "0.4" becomes 0 and
                ' fails when zero is not allowed.
                If CLng(strData) = 0 Then
                    blnOK = False
                End If
            End If
        Else

        End If

        FncZero_check = blnOK

    End Function
    '--------------------------------------------------------
    'ファンクション名  Private Function FncByte_check(byval strData As String, byval intByte As Integer) As Boolean
    '機能              CSVデータチェック
    '返り値            なし
    '引数              なし
    '機能説明          取得したCSVの値を格納
    'ステータス        設定中
    'メモ
    '---------------------------------------------------------
    Private Function FncByte_check(ByVal strData As String, ByVal intByte As Integer, ByVal intnumeric As Integer) As Boolean

        Dim blnOK As Boolean
        Dim intLen As Integer
        Dim lngByte As Long

        blnOK = True

        If intnumeric = 0 Then
            ' Text length is measured in Shift_JIS bytes, where a full-width character counts 2,
            ' so "ＡＢ" is 4 bytes and fails a limit of 3.
            intLen = Encoding.GetEncoding("Shift_JIS").GetByteCount(strData)
            If intLen > intByte Then
                blnOK = False
            End If
        Else
            'Byteオーバーチェック
            lngByte = CLng(10 ^ intByte - 1)
            ' The limit is the largest number of intByte digits, e.g. 5 gives 99999 and "100000"
            ' fails; only the upper bound is checked, so negative values pass.
            If CLng(strData) > lngByte Then
                blnOK = False
            End If
        End If

        FncByte_check = blnOK

    End Function

End Class
