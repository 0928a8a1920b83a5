' Loads the screen definition held in mXml画面定義 into the field-definition tables and builds
' in-memory master tables used to validate imported rows. subXml_to_項目Data splits each
' comma-separated definition string and stores it at a fixed slot of gudt項目Data through
' sub各項目定義変換処理, which also tracks the highest column in use; it then reads the report header, the
' printer name and the command string that can switch on auto-run. SubDataTable_set creates keyed
' DataTables and fills them through the master objects for the configured company, so the
' Fnc…_Check functions can validate codes with Rows.Find and no further queries. The sub…_Data_GET
' routines fetch one master record for a row of gudtSITZM and copy selected values into that row.
' The check functions rely on SubDataTable_set having run first, because Rows.Find needs the
' primary keys it sets.
Partial Public Class CsvImportForm
    Inherits Form

    'Xml⇒画面定義項目体
    Public Sub subXml_to_項目Data()

        '初期値設定
        gudt項目Data(0).intColam = 14

        ' Reused for every definition string; in each one, element 1 holds the name or value and
        ' later elements hold flags and settings.
        Dim wrkSplit() As String

        '名称
        wrkSplit = Split(mXml画面定義.Xml名称, ",")
        ' Element 1 is trimmed. A definition string with no comma has no element 1 and throws
        ' IndexOutOfRangeException.
        gstrMT0391Title = wrkSplit(1).Trim
        'タイトル
        wrkSplit = Split(mXml画面定義.Xmlタイトル, ",")
        gHeaderTitle = wrkSplit(1).Trim
        '種別
        wrkSplit = Split(mXml画面定義.Xml種別, ",")
        ' Element 2 is a string and is assigned to the flag by implicit conversion, so it must be
        ' numeric text or the conversion throws.
        gint1LineFlag = wrkSplit(2)
        gstr種別 = wrkSplit(1).Trim

        'ヘダー
        wrkSplit = Split(mXml画面定義.Xmlヘダー, ",")
        gint2LineFlag = wrkSplit(2)

        '項目定義無し -----------------------------

        wrkSplit = Split(mXml画面定義.Xmlタイトル, ",")
        ' The title string also fills slot 0, which replaces the intColam of 14 set at the top
        ' with element 3 of the title definition.
        sub各項目定義変換処理(wrkSplit, 0)

        ' Reset after slot 0 is filled, so the maximum column reflects only the field slots
        ' converted below and never slot 0.
        gintMax_SITZMcolam = 0

        '項目定義有り------------------------------
        '処理日付
        wrkSplit = Split(mXml画面定義.Xml処理日付, ",")
        ' Slot numbers are fixed positions that other code reads by number; gaps such as 1, 5, 7,
        ' 11 and 19 are not written by this routine.
        sub各項目定義変換処理(wrkSplit, 2)


        '************************
        'マスタチェック必須 ＞＞＞
        '店舗
        wrkSplit = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(wrkSplit, 3)

        '区分
        wrkSplit = Split(mXml画面定義.Xml区分, ",")
        sub各項目定義変換処理(wrkSplit, 4)

        '仕入先
        wrkSplit = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(wrkSplit, 6)

        '伝票日付
        wrkSplit = Split(mXml画面定義.Xml伝票日付, ",")
        sub各項目定義変換処理(wrkSplit, 8)

        '伝票番号
        wrkSplit = Split(mXml画面定義.Xml伝票番号, ",")
        sub各項目定義変換処理(wrkSplit, 9)

        '行番号
        wrkSplit = Split(mXml画面定義.Xml行番号, ",")
        sub各項目定義変換処理(wrkSplit, 10)

        '担当者
        wrkSplit = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(wrkSplit, 12)

        'メーカー
        wrkSplit = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(wrkSplit, 13)

        '部門
        wrkSplit = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(wrkSplit, 14)

        '商品
        wrkSplit = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(wrkSplit, 15)

        '特売
        wrkSplit = Split(mXml画面定義.Xml特売, ",")
        sub各項目定義変換処理(wrkSplit, 16)

        '発注
        wrkSplit = Split(mXml画面定義.Xml発注, ",")
        sub各項目定義変換処理(wrkSplit, 17)

        '委託
        wrkSplit = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(wrkSplit, 18)

        '数量
        wrkSplit = Split(mXml画面定義.Xml数量, ",")
        sub各項目定義変換処理(wrkSplit, 20)

        '原価
        wrkSplit = Split(mXml画面定義.Xml原価, ",")
        sub各項目定義変換処理(wrkSplit, 21)

        '原価S
        wrkSplit = Split(mXml画面定義.Xml原価S, ",")
        sub各項目定義変換処理(wrkSplit, 22)

        '原価N
        wrkSplit = Split(mXml画面定義.Xml原価N, ",")
        sub各項目定義変換処理(wrkSplit, 23)

        '売価
        wrkSplit = Split(mXml画面定義.Xml売価, ",")
        sub各項目定義変換処理(wrkSplit, 24)

        '売価S
        wrkSplit = Split(mXml画面定義.Xml売価S, ",")
        sub各項目定義変換処理(wrkSplit, 25)

        '売価N
        wrkSplit = Split(mXml画面定義.Xml売価N, ",")
        sub各項目定義変換処理(wrkSplit, 26)

        '原価合計
        wrkSplit = Split(mXml画面定義.Xml原価合計, ",")
        sub各項目定義変換処理(wrkSplit, 27)

        '原価合計S
        wrkSplit = Split(mXml画面定義.Xml原価合計S, ",")
        sub各項目定義変換処理(wrkSplit, 28)

        '原価合計N
        wrkSplit = Split(mXml画面定義.Xml原価合計N, ",")
        sub各項目定義変換処理(wrkSplit, 29)

        '売価合計
        wrkSplit = Split(mXml画面定義.Xml売価合計, ",")
        sub各項目定義変換処理(wrkSplit, 30)

        '売価合計S
        wrkSplit = Split(mXml画面定義.Xml売価合計S, ",")
        sub各項目定義変換処理(wrkSplit, 31)

        '売価合計N
        wrkSplit = Split(mXml画面定義.Xml売価合計N, ",")
        sub各項目定義変換処理(wrkSplit, 32)

        '*************************
        'マスタチェックしない　＞＞＞
        '品番
        wrkSplit = Split(mXml画面定義.Xml品番, ",")
        ' Slots 41 to 54 are still below 100, so fields defined here also raise gintMax_SITZMcolam
        ' when their flag is positive.
        sub各項目定義変換処理(wrkSplit, 41)

        'カラー
        wrkSplit = Split(mXml画面定義.Xmlカラー, ",")
        sub各項目定義変換処理(wrkSplit, 42)

        'サイズ
        wrkSplit = Split(mXml画面定義.Xmlサイズ, ",")
        sub各項目定義変換処理(wrkSplit, 43)

        '季節
        wrkSplit = Split(mXml画面定義.Xml季節, ",")
        sub各項目定義変換処理(wrkSplit, 44)

        '帳合先
        wrkSplit = Split(mXml画面定義.Xml帳合先, ",")
        sub各項目定義変換処理(wrkSplit, 54)


        '**************************
        '一時保存(シートより同時に更新出力項目(ヘダー行より取得))　＞＞＞
        'カラー名称
        wrkSplit = Split(mXml画面定義.Xmlカラー名称, ",")
        ' Slots 55 to 61 also fall below 100 and count toward gintMax_SITZMcolam in the same way.
        sub各項目定義変換処理(wrkSplit, 55)

        'サイズ名称
        wrkSplit = Split(mXml画面定義.Xmlサイズ名称, ",")
        sub各項目定義変換処理(wrkSplit, 56)

        '税区分
        wrkSplit = Split(mXml画面定義.Xml税区分, ",")
        sub各項目定義変換処理(wrkSplit, 57)

        '在庫更新
        wrkSplit = Split(mXml画面定義.Xml在庫更新, ",")
        sub各項目定義変換処理(wrkSplit, 58)

        '値引
        wrkSplit = Split(mXml画面定義.XmlT値引, ",")
        sub各項目定義変換処理(wrkSplit, 59)

        '送料
        wrkSplit = Split(mXml画面定義.XmlT送料, ",")
        sub各項目定義変換処理(wrkSplit, 60)

        '消費税
        wrkSplit = Split(mXml画面定義.XmlT消費税, ",")
        sub各項目定義変換処理(wrkSplit, 61)


        '**************************
        '連動情報 ＞＞＞

        '読込ファイル
        wrkSplit = Split(mXml画面定義.Xml読込ファイル, ",")
        ' Slots 201 to 203 are 200 or more, so sub各項目定義変換処理 stores them but updates neither
        ' maximum column.
        sub各項目定義変換処理(wrkSplit, 201)

        '正常ファイル
        wrkSplit = Split(mXml画面定義.Xml正常ファイル, ",")
        sub各項目定義変換処理(wrkSplit, 202)

        'エラーファイル
        wrkSplit = Split(mXml画面定義.Xmlエラーファイル, ",")
        sub各項目定義変換処理(wrkSplit, 203)

        '***************
        'ヘダー　＞
        wrkSplit = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        ' The header definition must have at least 31 elements, because elements 1 to 30 are
        ' copied into slot 0 of the report header table.
        sub帳票ヘッダー項目定義変換処理(wrkSplit, 0)


        ' Taken as the whole string, with no splitting or trimming.
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        wrkSplit = Split(mstrCommand, ",")
        ' Up to five comma-separated command values go into gudtCommandData(1) to (5).
        ParseCommandDefinition(wrkSplit)

        ' A first command value of exactly "1" turns on auto-run. Any other value leaves
        ' gblnAutoRun as it was, because it is never set False here.
        If gudtCommandData(1).mstrConnand = "1" Then
            gblnAutoRun = True
        End If

    End Sub

    ''' <summary>
    ''' Copies elements 0 to 8 of a split definition into slot intI, so each string needs at least
    ''' nine elements; elements 2 to 8 are converted implicitly and must be numeric. Example:
    ''' "a,店舗,1,5,..." at slot 3, with the current maximum at 4, gives intFlag 1 and intColam 5, so
    ''' gintMax_SITZMcolam becomes 5.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        gudt項目Data(intI).strDummy = strData(0)
        gudt項目Data(intI).strName = strData(1)
        gudt項目Data(intI).intFlag = strData(2)
        gudt項目Data(intI).intColam = strData(3)
        gudt項目Data(intI).intCheck = strData(4)
        gudt項目Data(intI).intNumeric = strData(5)
        gudt項目Data(intI).intZero = strData(6)
        gudt項目Data(intI).intByte = strData(7)
        gudt項目Data(intI).intNull = strData(8)

        '項目個数設定
        If intI < 100 Then
            ' Only fields with a positive flag count. Slots below 100 raise gintMax_SITZMcolam,
            ' slots 100 to 199 raise gintMax_SITZTcolam, and slots of 200 or more raise neither.
            ' With flag 0, the column is stored but ignored here.
            If gudt項目Data(intI).intFlag > 0 Then
                If gudt項目Data(intI).intColam > gintMax_SITZMcolam Then
                    gintMax_SITZMcolam = gudt項目Data(intI).intColam
                End If
            End If
        ElseIf intI < 200 Then
            ' No slot in the 100 to 199 band is written by subXml_to_項目Data, so this branch
            ' changes the maximum only for calls made elsewhere.
            If gudt項目Data(intI).intFlag > 0 Then
                If gudt項目Data(intI).intColam > gintMax_SITZTcolam Then
                    gintMax_SITZTcolam = gudt項目Data(intI).intColam
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Maps element i to gudtCommandData(i + 1) for i from 0 to 4. Elements past the fifth are
    ''' ignored, and a shorter array leaves the higher entries unchanged.
    ''' </summary>
    Private Sub ParseCommandDefinition(ByVal strData() As String)
        Dim i As Integer
        For i = 0 To strData.GetUpperBound(0)
            Select Case i
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Element 0 is skipped; elements 1 to 30 map to mstrHeaderNm1 to mstrHeaderNm30 of slot intI,
    ''' so fewer than 31 elements throws IndexOutOfRangeException.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm30 = strData(30)


    End Sub

    ''' <summary>
    ''' Each builder adds key columns to its table before filling it. Calling this a second time on
    ''' the same table instances would throw DuplicateNameException from Columns.Add, so it must run
    ''' only once.
    ''' </summary>
    Private Sub SubDataTable_set()

        '店舗マスタ wrkDatatable 作成
        Call SubDataTable_Tenpo()

        '部門マスタ wrkDatatable 作成
        Call SubDataTable_bumon()

        'メーカーマスタ wrkDatatable 作成
        Call SubDataTable_maker()

        '分類マスタ wrkDatatable 作成
        Call SubDataTable_Class()

        '仕入先マスタ wrkDatatable 作成
        Call SubDataTable_Siire()

        '品番マスタ wrkDatatable 作成
        Call SubDataTable_Hinban()

        '担当者マスタ wrkDatatable 作成
        Call SubDataTable_Tanto()

        '品種マスタ wrkDatatable 作成
        Call SubDataTable_Sname()

        '伝票行設定 wrkDatatable 作成
        Call SubDataTable_DenpGyo()

    End Sub

    Private Sub SubDataTable_Tenpo()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' The key column is added and made the primary key before the fill, so FncTenpo_Check can
        ' look codes up with Rows.Find.
        KeyColumn(0) = gdtbTenpo.Columns.Add("CD", GetType(Integer))
        gdtbTenpo.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjTenpo
            ' The company must be set on the master object before the fetch, which loads into
            ' gdtbTenpo.
            .mintKAISYA = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbTenpo)                                              '店舗マスタ（全データ）取得
        End With
    End Sub

    Private Sub SubDataTable_bumon()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' Integer primary key that FncBumon_Check searches with a single department code.
        KeyColumn(0) = gdtbBumon.Columns.Add("CD", GetType(Integer))
        gdtbBumon.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjBumon
            .mintKaisya = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbBumon)                                              '部門マスタ（全データ）取得
        End With
    End Sub

    Private Sub SubDataTable_maker()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' Integer primary key searched by FncMaker_Check.
        KeyColumn(0) = gdtbMaker.Columns.Add("CD", GetType(Integer))
        gdtbMaker.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjMaker
            .mintKaisya = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbMaker)                                              'メーカーマスタ（全データ）取得
        End With
    End Sub

    Private Sub SubDataTable_Class()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' Integer primary key searched by FncClass_Check.
        KeyColumn(0) = gdtbClass.Columns.Add("CD", GetType(Integer))
        gdtbClass.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjClass
            .mintKaisya = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbClass)                                              '分類マスタ（全データ）取得
        End With
    End Sub


    Private Sub SubDataTable_Siire()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' Integer primary key searched by FncSiire_Check.
        KeyColumn(0) = gdtbSiire.Columns.Add("CD", GetType(Integer))
        gdtbSiire.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjSiire
            .mintKAISYA = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbSiire)                                              '仕入先マスタ（全データ）取得
        End With

    End Sub


    Private Sub SubDataTable_Hinban()
        '１行目：項目定義処理
        Dim KeyColumn(1) As DataColumn                                                          'キー項目配列
        ' Composite key in the order maker, then hinban; FncHinban_Check builds its search array
        ' in the same order.
        KeyColumn(0) = gdtbHinban.Columns.Add("MAKER", GetType(Integer))
        KeyColumn(1) = gdtbHinban.Columns.Add("HINBAN", GetType(String))
        gdtbHinban.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjHinban
            .mintKAISYA = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbHinban)                                              '品番マスタ（全データ）取得
        End With

    End Sub


    Private Sub SubDataTable_Tanto()
        '１行目：項目定義処理
        Dim KeyColumn(0) As DataColumn                                                          'キー項目配列
        ' Long key, matching the Long code that FncTanto_Check passes to Rows.Find.
        KeyColumn(0) = gdtbTanto.Columns.Add("CD", GetType(Long))
        gdtbTanto.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjTanto
            .mintKAISYA = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbTanto)                                              '担当者マスタ（全データ）取得
        End With

    End Sub

    Private Sub SubDataTable_Sname()
        '１行目：項目定義処理
        Dim KeyColumn(1) As DataColumn                                                          'キー項目配列
        ' Composite key Main then Sub, matching the order of the two values in FncSName_Check.
        KeyColumn(0) = gdtbSname.Columns.Add("Main", GetType(Integer))
        KeyColumn(1) = gdtbSname.Columns.Add("Sub", GetType(Integer))
        gdtbSname.PrimaryKey = KeyColumn                                                        '主キー設定

        '２行目以降：データ取得
        With gobjSname
            .mintKaisya = gintIni会社                                                           '会社
            .fncSQL_DataTable_Index_Get(gdtbSname)                                              '品種マスタ（全データ）取得
        End With

    End Sub

    Private Sub SubDataTable_DenpGyo()

        '１行目：項目定義処理
        Dim KeyColumn(2) As DataColumn                                                              'キー項目配列
        ' Only the three-part key of supplier, slip and line is built here, with no fetch, so the
        ' table starts with no rows.
        KeyColumn(0) = gdtbDenpGyo.Columns.Add("SIIRE", GetType(Integer))
        KeyColumn(1) = gdtbDenpGyo.Columns.Add("DENP", GetType(Integer))
        KeyColumn(2) = gdtbDenpGyo.Columns.Add("GYO", GetType(Integer))

        gdtbDenpGyo.PrimaryKey = KeyColumn                                                        '主キー設定

    End Sub

    '店舗CDチェック　戻り値　True:OK／Flase:NG
    Private Function FncTenpo_Check(ByVal intCD As Integer) As Boolean
        ' Starts as True, and a code of 0 is treated as not entered and passes without a lookup.
        ' Example: 0 gives True; 15 gives False unless gdtbTenpo holds a row keyed 15.
        FncTenpo_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow
        If intCD <> 0 Then
            SearchKey(0) = intCD
            Rtn = gdtbTenpo.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncTenpo_Check = False
            End If
        End If
    End Function


    '部門チェック　戻り値　True:OK／Flase:NG
    Private Function FncBumon_Check(ByVal intCD As Integer) As Boolean
        ' Same rule as the store check: 0 passes, and a nonzero code must exist in gdtbBumon.
        FncBumon_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow

        If intCD <> 0 Then
            SearchKey(0) = intCD
            Rtn = gdtbBumon.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncBumon_Check = False
            End If
        End If
    End Function
    'メーカーチェック　戻り値　True:OK／Flase:NG
    Private Function FncMaker_Check(ByVal intCD As Integer) As Boolean
        ' 0 passes; a nonzero code must exist in gdtbMaker.
        FncMaker_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow

        If intCD <> 0 Then
            SearchKey(0) = intCD
            Rtn = gdtbMaker.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncMaker_Check = False
            End If
        End If
    End Function
    '分類チェック　戻り値　True:OK／Flase:NG
    Private Function FncClass_Check(ByVal intCD As Integer) As Boolean
        ' 0 passes; a nonzero code must exist in gdtbClass.
        FncClass_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow

        '入力項目にマスタチェックをしない設定の場合は、処理しない
        If intCD <> 0 Then
            SearchKey(0) = intCD
            Rtn = gdtbClass.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncClass_Check = False
            End If
        End If
    End Function

    '仕入先チェック　戻り値　True:OK／Flase:NG
    Private Function FncSiire_Check(ByVal intCD As Integer) As Boolean
        ' 0 passes; a nonzero code must exist in gdtbSiire.
        FncSiire_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow

        '入力項目にマスタチェックをしない設定の場合は、処理しない
        If intCD <> 0 Then
            SearchKey(0) = intCD
            Rtn = gdtbSiire.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncSiire_Check = False
            End If
        End If
    End Function


    '品番チェック　戻り値　True:OK／Flase:NG
    Private Function FncHinban_Check(ByVal intMaker As Integer, ByVal strHinban As String) As Boolean
        ' A blank or all-space hinban passes. Otherwise the maker and the trimmed hinban must
        ' match together, and a maker of 0 is still searched rather than skipped.
        FncHinban_Check = True
        Dim SearchKey(1) As Object
        Dim Rtn As DataRow

        '入力項目にマスタチェックをしない設定の場合は、処理しない
        If strHinban.Trim = "" Then
        Else
            SearchKey(0) = intMaker
            SearchKey(1) = strHinban.Trim
            Rtn = gdtbHinban.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncHinban_Check = False
            End If
        End If
    End Function

    '担当者チェック　戻り値　True:OK／Flase:NG
    Private Function FncTanto_Check(ByVal lngCD As Long) As Boolean
        ' 0 passes; a nonzero Long code must exist in gdtbTanto.
        FncTanto_Check = True
        Dim SearchKey(0) As Object
        Dim Rtn As DataRow

        '入力項目にマスタチェックをしない設定の場合は、処理しない
        If lngCD <> 0 Then
            SearchKey(0) = lngCD
            Rtn = gdtbTanto.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncTanto_Check = False
            End If
        End If
    End Function

    '品種マスタ 戻り値　True:OK／Flase:NG
    Private Function FncSName_Check(ByVal intMain As Integer, ByVal intSub As Integer) As Boolean
        ' Only intSub decides whether to search: with intSub 0 the result is True whatever intMain
        ' is, while Main 0 and Sub 5 is still looked up as the pair (0, 5).
        FncSName_Check = True
        Dim SearchKey(1) As Object
        Dim Rtn As DataRow

        '入力項目にマスタチェックをしない設定の場合は、処理しない
        If intSub <> 0 Then
            SearchKey(0) = intMain
            SearchKey(1) = intSub
            Rtn = gdtbSname.Rows.Find(SearchKey)
            If Rtn Is Nothing Then
                FncSName_Check = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears the supplier object, keys it by company and the row's supplier code, and fetches one
    ''' record. The row is changed only when the record is found.
    ''' </summary>
    Private Sub subSIIRE_Data_GET(ByVal intline As Integer)
        Dim intSiire As Integer
        intSiire = gudtSITZM(intline).mintSIIRE

        With gobjSiire
            .sub_Clear_All()                                  '仕入先クラス内データクリア
            .mudtSIIRE(0).mintKAISYA = gintIni会社
            .mudtSIIRE(0).mintCD = intSiire
            If .fnc仕入先_get() Then                         '仕入先マスタデータ取得(SQL)
                ' The master's value is copied into mintTYOUAI only when slot 54 has flag 0, so a
                ' row whose value is mapped from the file keeps it.
                If gudt項目Data(54).intFlag = 0 Then
                    gudtSITZM(intline).mintTYOUAI = .mudtSIIRE(0).mintCYOUAI
                End If

            End If

        End With
    End Sub

    ''' <summary>
    ''' Clears the department object and fetches by company and the row's department code; the only
    ''' value taken from the result is the tax class handled below.
    ''' </summary>
    Private Sub subBUMON_Data_GET(ByVal intline As Integer)
        Dim intBUMON As Integer
        intBUMON = gudtSITZM(intline).mintBUMON

        With gobjBumon
            .sub部門_Clear_All()
            .mudtBUMON(0).mintKAISYA = gintIni会社                                                          'Key
            .mudtBUMON(0).mintCD = intBUMON
            If .fnc部門_get() Then                                                              '部門マスタデータ取得(SQL)
                ' Only a tax class of 9 (no value) is replaced by the department's purchase tax
                ' class. Otherwise, or if the department is not found, the row keeps its value.
                If gudtSITZM(intline).mintTAXKUBN = 9 Then                                  '値無の場合
                    gudtSITZM(intline).mintTAXKUBN = .mudtBUMON(0).mintSIRTAX                                      'データセット

                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Looks up the product by store and JAN. If there is no store-specific record, it retries with
    ''' store 0, and subSyohn_Data_Set copies data into the row from whichever lookup succeeds. If
    ''' both lookups fail, the row is left untouched.
    ''' </summary>
    Private Sub subSyohn_Data_GET(ByVal intLine As Integer)
        Dim intTENNPO As Integer
        Dim lngJAN As Long

        intTENNPO = gudtSITZM(intLine).mintTENPO
        lngJAN = gudtSITZM(intLine).mlngJAN

        With gobjSyohn
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTENNPO
            .mudtSYOHN(0).mlngCD = lngJAN
            ' Example: store 12 with a given JAN is not found, so the second fetch uses store 0;
            ' if that finds the JAN, the row is filled from that record.
            If Not .fnc商品_get() Then
                '商品マスタにデータが存在しない場合
                .mudtSYOHN(0).mintTENPO = 0
                If .fnc商品_get() Then
                    Call subSyohn_Data_Set(intLine)
                End If
            Else
                Call subSyohn_Data_Set(intLine)
            End If

        End With
    End Sub

End Class
