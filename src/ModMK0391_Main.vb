Imports System.IO

''' <summary>
''' 仕入CSV取込の共通変数と開始処理。
''' </summary>
Public Module ModMK0391_Main

#Region "構造体"
    ''' <summary>取込定義1行分(Dummy,name,Flag,col,Check,Num,Zero,Byte,NULL)</summary>
    Public Structure 項目Data
        Dim strDummy As String
        Dim strName As String
        Dim intFlag As Integer
        Dim intColam As Integer
        Dim intCheck As Integer
        Dim intNumeric As Integer
        Dim intZero As Integer
        Dim intByte As Integer
        Dim intNull As Integer
    End Structure

    ''' <summary>取込データ1行分</summary>
    Public Structure SITZM_Data
        Dim mintSDATE As Integer
        Dim mintTENPO As Integer
        Dim mintKUBN As Integer
        Dim mintSIIRE As Integer
        Dim mintDDATE As Integer
        Dim mintDENP As Integer
        Dim mintGYO As Integer
        Dim mlngTANTO As Long
        Dim mintMaker As Integer
        Dim mintBUMON As Integer
        Dim mlngJAN As Long
        Dim mintTOKUBAI As Integer
        Dim mintHAHOU As Integer
        Dim mintITAK As Integer
        Dim mdecKOSU As Decimal
        Dim mdecDKIN As Decimal
        Dim mdecDKINS As Decimal
        Dim mdecDKINN As Decimal
        Dim mdecUKIN As Decimal
        Dim mdecUKINS As Decimal
        Dim mdecUKINN As Decimal
        Dim mdecDKEI As Decimal
        Dim mdecDKEIS As Decimal
        Dim mdecDKEIN As Decimal
        Dim mdecUKEI As Decimal
        Dim mdecUKEIS As Decimal
        Dim mdecUKEIN As Decimal
        Dim mstrHINBAN As String
        Dim mintCOLONO As Integer
        Dim mintSIZENO As Integer
        Dim mintKISETU As Integer
        Dim mintTYOUAI As Integer
        Dim mstrCOLOR As String
        Dim mstrSSIZE As String
        Dim mintTAXKUBN As Integer
        Dim mintZKOUSIN As Integer
        Dim mdecNEBIK As Decimal
        Dim mdecSORYO As Decimal
        Dim mdecTAXKIN As Decimal
        ''' <summary>
        ''' mFrmRptPrint lists only rows whose value is nonzero, printing 9 as 未処理エラー and any other
        ''' nonzero value as 処理エラー.
        ''' </summary>
        Dim mintERR As Integer
        ''' <summary>
        ''' Printed as the last, unbounded column of the error list.
        ''' </summary>
        Dim mstrErr As String
        Dim mintSyoriDate As Integer
        Dim mintSyoriTime As Integer
    End Structure

    ''' <summary>起動引数</summary>
    Public Structure CommandData
        Dim mstrConnand As String
    End Structure

    ''' <summary>帳票ヘッダー項目名</summary>
    Public Structure 帳票ヘッダー項目Data
        ''' <summary>
        ''' Thirty heading names, of which mFrmRptPrint uses only the first nine, as the column
        ''' headings of the error list.
        ''' </summary>
        Dim mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Dim mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Dim mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Dim mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Dim mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Dim mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' Created when the module is first used; nothing shown here opens it.
    ''' </summary>
    Public mcnnMate As New Npgsql.NpgsqlConnection
    Public gobjCommDB As clsCommDB.mclsCommDB
    Public gobjTenpo As clsTENPO.mclsTENPO
    Public gobjBumon As clsBUMON.mclsBUMON
    Public gobjTanto As clsTANTO.mclsTANTO
    Public gobjSiire As clsSIIRE.mclsSIIRE
    Public gobjSystm As clsSYSTM.mclsSYSTM
    Public gobjMaker As clsMAKER.mclsMAKER
    Public gobjClass As clsCLASS.mclsCLASS
    Public gobjHinban As clsHINBAN.mclsHINBAN
    Public gobjSname As clsSNAME.mclsSNAME
    Public gobjSyohn As clsSYOHN.mclsSYOHN
    Public gobjTaxMF As clsTAXMF.mclsTAXMF
    Public gobjSITZ As clsSITZ.mclsSITZ
    Public gobjJan As clsJAN.mclsJAN
    Public gobj4Out5In As cls共通.mcls4Out5in
    Public gobj共通TAX As cls共通.mcls共通TAX
    Public gobjPassWord As frmPassWord.mfrmPassWord
    ''' <summary>
    ''' Created once in Main and reused, so a store selection made in FrmMK0391_設定 stays in place
    ''' when that form is opened again.
    ''' </summary>
    Public gFrm店舗選択 As frm店舗選択.mfrm店舗選択
#End Region

#Region "初期設定(Xml初期設定の写し)"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    ''' <summary>
    ''' FrmMK0391_定義保存 joins this folder with the typed file name to build the save path.
    ''' </summary>
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer
#End Region

#Region "プログラム変数"
    Public Const gstrPGMID As String = "MK0391"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gblnAutoRun As Boolean
    Public gintSIDENGYO As Integer
    Public gintKoteiSiire As Integer
    Public gintInsert_Gyo_Type As Integer
    ''' <summary>
    ''' Read by mFrmRptPrint: 1 shows pages on screen, 2 prints, 3 writes a PDF; any other value
    ''' leaves that form open and empty.
    ''' </summary>
    Public gintPrintType As Integer
    ''' <summary>
    ''' When not empty, this printer is used in preference to gstrIniプリンター; when both are empty,
    ''' PrintDocument keeps its default printer.
    ''' </summary>
    Public gstrPrinterNm As String

    '取込定義
    Public gudt項目Data(203) As 項目Data
    ''' <summary>
    ''' One element; mFrmRptPrint reads only index 0.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(0) As 帳票ヘッダー項目Data
    Public gudtCommandData(5) As CommandData
    Public gstrMT0391Title As String
    ''' <summary>
    ''' Used by mFrmRptPrint as the report title, the print document name and the PDF title.
    ''' </summary>
    Public gHeaderTitle As String
    Public gstr種別 As String
    Public gint1LineFlag As Integer
    Public gint2LineFlag As Integer
    Public gintMax_SITZMcolam As Integer
    Public gintMax_SITZTcolam As Integer

    'ファイル
    Public gstrReadFile As String
    Public gstrOKFile As String
    Public gstrNGFile As String
    Public gstrCSV_File_Name As String
    Public Fs_READ As FileStream
    Public Fs_OK As FileStream
    Public Fs_NG As FileStream
    Public gblnRead_File_Lock As Boolean
    Public gblnOK_File_Lock As Boolean
    Public gblnNG_File_Lock As Boolean
    ''' <summary>
    ''' Filled by FncGetFiles with "folder\name" entries; FrmMK0391_選択 sorts it and shows only the
    ''' part after the last backslash.
    ''' </summary>
    Public gobjFileNameAry As New ArrayList

    '読込・実行
    Public gudtSITZM(0) As SITZM_Data
    Public gintERRType As Integer
    Public gintOK_Co As Integer
    Public gintOKNG_Co As Integer
    Public gintNG_Co As Integer
    Public gintWrite_Co As Integer
    Public gintTouroku_Co As Integer
    Public gintWriteLine As Integer
    Public gintGYO As Integer
    Public gintData_SDATE, gintData_TENPO, gintData_KUBN, gintData_SIIRE, gintData_DENP As Integer
    Public gintBack_SDATE, gintBack_TENPO, gintBack_KUBN, gintBack_SIIRE, gintBack_DENP As Integer
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until an array is assigned to it.
    ''' </summary>
    Public gintTenpo() As Integer
    Public gintTenpo_max As Integer
    Public gudtM() As clsSITZ.mclsSITZ.SITZM_Line
    Public gudtT As clsSITZ.mclsSITZ.SITZT_Data
    Public gudtKEY As clsSITZ.mclsSITZ.SITZ_Key

    'マスタ(キー表)
    Public gdtbTenpo, gdtbBumon, gdtbMaker, gdtbClass, gdtbSiire As DataTable
    Public gdtbHinban, gdtbTanto, gdtbSname, gdtbDenpGyo As DataTable

    'ファンクションキー色
    Public gcolBフリー As Color = Color.LightSkyBlue
    Public gcolFフリー As Color = Color.Black
    Public gcolB新規 As Color = Color.PaleGreen
    Public gcolF新規 As Color = Color.Black
    Public gcolB変更 As Color = Color.Khaki
    Public gcolF変更 As Color = Color.Black
    Public gcolB削除 As Color = Color.LightSalmon
    Public gcolF削除 As Color = Color.Black
    Public gcolB印字 As Color = Color.Plum
    Public gcolF印字 As Color = Color.Black
#End Region

    '---------------------------------------------------------------------
    '   機能      : 開始処理(共通オブジェクト作成、メイン画面表示)
    '---------------------------------------------------------------------
    Public Sub Main()
        ' Every shared object is created before the first form runs, because the forms use these
        ' globals directly, for example FrmMK0391_設定 reads gFrm店舗選択.
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjTenpo = New clsTENPO.mclsTENPO
        gobjBumon = New clsBUMON.mclsBUMON
        gobjTanto = New clsTANTO.mclsTANTO
        gobjSiire = New clsSIIRE.mclsSIIRE
        gobjSystm = New clsSYSTM.mclsSYSTM
        gobjMaker = New clsMAKER.mclsMAKER
        gobjClass = New clsCLASS.mclsCLASS
        gobjHinban = New clsHINBAN.mclsHINBAN
        gobjSname = New clsSNAME.mclsSNAME
        gobjSyohn = New clsSYOHN.mclsSYOHN
        gobjTaxMF = New clsTAXMF.mclsTAXMF
        gobjSITZ = New clsSITZ.mclsSITZ
        gobjJan = New clsJAN.mclsJAN
        gobj4Out5In = New cls共通.mcls4Out5in
        gobj共通TAX = New cls共通.mcls共通TAX
        gobjPassWord = New frmPassWord.mfrmPassWord
        gFrm店舗選択 = New frm店舗選択.mfrm店舗選択

        ' The key tables start empty, with no columns, so code that reads them expects them to be
        ' filled first.
        gdtbTenpo = New DataTable : gdtbBumon = New DataTable : gdtbMaker = New DataTable
        gdtbClass = New DataTable : gdtbSiire = New DataTable : gdtbHinban = New DataTable
        gdtbTanto = New DataTable : gdtbSname = New DataTable : gdtbDenpGyo = New DataTable

        Application.EnableVisualStyles()
        ' Run blocks until CsvImportForm closes; Main then returns and the program ends.
        Application.Run(New CsvImportForm)
    End Sub

    '---------------------------------------------------------------------
    '   機能      : フォルダ内のファイル一覧(gobjFileNameAry)
    '   返り値  　: True 取得 / False フォルダ読込不可
    '---------------------------------------------------------------------
    Public Function FncGetFiles(ByVal strPattern As String, ByVal strDir As String) As Boolean
        ' The list is cleared first, so results from an earlier call never remain; when GetFiles
        ' throws, the list stays empty.
        gobjFileNameAry.Clear()
        Try
            ' Names are matched without regard to case, as on Windows.
            For Each strFile As String In Directory.GetFiles(strDir)
                ' Both sides are lowercased before Like, so "MK0391*.XML" matches "mk0391_a.xml";
                ' in Like, "#" matches one digit and "[" opens a character list, so a pattern
                ' containing these does not match them as plain characters.
                If LCase(Path.GetFileName(strFile)) Like LCase(strPattern) Then
                    ' The folder is joined with "\" as given, so a folder ending in "\" gives a
                    ' doubled separator; FrmMK0391_選択 keeps only the last part, so its list is
                    ' unaffected.
                    gobjFileNameAry.Add(strDir & "\" & Path.GetFileName(strFile))
                End If
            Next
        Catch ex As Exception
            ' Any failure, such as a missing folder or a denied listing, gives False rather than
            ' an exception.
            Return False
        End Try
        Return True
    End Function

End Module
