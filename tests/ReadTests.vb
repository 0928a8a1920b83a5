Imports System.Text

''' <summary>
''' Tests F10, which reads the import CSV, checks each line and stores it in gudtSITZM. The cases
''' cover error codes, rounding, tax rate by date, tax-included input, and byte length in Shift_JIS.
''' </summary>
Public Class ReadTests

    ''' <summary>
    ''' Header line of the import file. It has 17 columns, in the order that Line writes them.
    ''' </summary>
    Public Const HEAD As String = "店舗,日付,-,伝票,行,区分,JAN,-,部門,数量,売価,原価,原価計,担当,税,値引,送料"

    ''' <summary>An import line of the default definition.</summary>
    Public Shared Function Line(ByVal intTenpo As Integer, ByVal intDate As Integer, ByVal intDenp As Integer, ByVal intGyo As Integer,
                                ByVal lngJAN As Long, ByVal decKosu As Decimal, ByVal decDkin As Decimal, Optional ByVal intBumon As Integer = 10) As String
        ' Writes the 17 fields in HEAD order. The blanks go to the two "-" columns, and 区分 is 1,
        ' 売価 is 150, 担当 is 1, and 税, 値引 and 送料 are 0. 原価計 is decKosu × decDkin, so Line(1,
        ' 20261201, 5001, 1, 4901234567894, 3, 100) gives
        ' "1,20261201,,5001,1,1,4901234567894,,10,3,150,100,300,1,0,0,0".
        Return String.Join(",", intTenpo, intDate, "", intDenp, intGyo, 1, lngJAN, "", intBumon, decKosu, 150, decDkin, decKosu * decDkin, 1, 0, 0, 0)
    End Function

    Public Shared Function ReadFile() As String
        Return Path.Combine(DataDir("READ_FILE"), "SIIRE.CSV")
    End Function

    ''' <summary>Starts the program once so that the default definition is written, then changes lines of it.</summary>
    Public Shared Sub EditDefinition(ParamArray pairs() As String)
        Dim strFile As String = Path.Combine(IniDir, "MK0391_仕入CSV取込.xml")
        ' When no definition exists yet, an empty Run lets the program write its default file
        ' first.
        If Not File.Exists(strFile) Then Run(Sub(frm) Return)
        Dim doc As New Xml.XmlDocument
        doc.Load(strFile)
        ' The pairs alternate element name and new text. Each name must be a child of the root, or
        ' the indexer gives Nothing and the assignment throws.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            doc.DocumentElement(pairs(i)).InnerText = pairs(i + 1)
        Next
        ' Written back in Shift_JIS, the same encoding the definition is read with in
        ' DefinitionTests.
        Using sw As New StreamWriter(strFile, False, Encoding.GetEncoding("Shift_JIS"))
            doc.Save(sw)
        End Using
    End Sub

    <Fact>
    Public Sub F10_CountsAndStoresErrors()
        NewSession()
        WriteCsv(ReadFile(), HEAD,
                 Line(1, 20261201, 5001, 1, 4901234567894, 3, 100),
                 Line(2, 20261201, 5001, 2, 4912345678904, 2, 200),
                 Line(9, 20261201, 5001, 3, 4901234567894, 1, 100),
                 Line(1, 20261201, 5001, 4, 4901234567890, 1, 100),
                 "1,20261201,,5001,5")
        Run(Sub(frm)
                Press(frm, Keys.F10)
                Assert.Equal("5", Ctl(Of Label)(frm, "lblRead_Co").Text)
                Assert.Equal("2", Ctl(Of Label)(frm, "OkCountLabel").Text)
                Assert.Equal("1", Ctl(Of Label)(frm, "lblOKNG_Co").Text)
                Assert.Equal("2", Ctl(Of Label)(frm, "NgCountLabel").Text)
                Dim fp As cntFkeyPanel.cntFkeyPanel = Ctl(Of cntFkeyPanel.cntFkeyPanel)(frm, "CntFP")
                ' After F10, function key slots 5, 8 and 12 are expected on and slot 10 off.
                Assert.True(fp.mcntFPintF_FUNC(5) AndAlso fp.mcntFPintF_FUNC(8) AndAlso fp.mcntFPintF_FUNC(12))
                Assert.False(fp.mcntFPintF_FUNC(10))
            End Sub)
        Assert.Equal(0, gudtSITZM(1).mintERR)
        Assert.Equal(9, gudtSITZM(3).mintERR)
        Assert.Equal(",店舗(9)", gudtSITZM(3).mstrErr)
        Assert.Equal(1, gudtSITZM(4).mintERR)
        Assert.Equal(",商品(4901234567890)", gudtSITZM(4).mstrErr)
        Assert.Equal(9, gudtSITZM(5).mintERR)
        ' A short line is reported with its field count, 5 here.
        Assert.StartsWith(",全体長(5)", gudtSITZM(5).mstrErr)
        ' Store 2 has its own price of the product; the supplier of the fixed supplier setting.
        Assert.Equal(100, gudtSITZM(2).mintSIIRE)
        Assert.Equal(100, gudtSITZM(2).mintTYOUAI)
    End Sub

    <Fact>
    Public Sub F10_RoundsTotalsByTheRoundingType()
        ' Rounding types 0, 1 and 2 give different line totals. At 3 × 105 × 1.10 = 346.5 they
        ' give 346, 347 and 347. At 3 × 101 × 1.10 = 333.3 they give 333, 333 and 334.
        Dim expected As New Dictionary(Of Integer, Decimal()) From {{0, {346D, 333D}}, {1, {347D, 333D}}, {2, {347D, 334D}}}
        For Each intType As Integer In expected.Keys
            NewSession()
            ' The rounding type is value1 of sname, row main 999 and sub 302.
            Scalar("UPDATE sname SET value1 = " & intType & " WHERE main = 999 AND sub = 302")
            WriteCsv(ReadFile(), HEAD, Line(1, 20261201, 1, 1, 4901234567894, 3, 105), Line(1, 20261201, 1, 2, 4901234567894, 3, 101))
            Run(Sub(frm) Press(frm, Keys.F10))
            ' The unit price 105 × 1.10 = 115.5 is kept as is and not rounded to a whole number.
            Assert.Equal(115.5D, gudtSITZM(1).mdecDKINS)
            Assert.Equal(expected(intType), {gudtSITZM(1).mdecDKEIS, gudtSITZM(2).mdecDKEIS})
        Next
    End Sub

    <Fact>
    Public Sub F10_TaxRateSwitchesAtTheTaxMasterDate()
        NewSession()
        WriteCsv(ReadFile(), HEAD, Line(1, 20190930, 1, 1, 4901234567894, 1, 105), Line(1, 20191001, 2, 1, 4901234567894, 1, 105),
                 Line(1, 20261201, 3, 1, 4901234567894, 1, 105, 30))
        Run(Sub(frm) Press(frm, Keys.F10))
        ' 105 × 1.08 = 113.4 before 20191001 and 105 × 1.10 = 115.5 from that date on. Department
        ' 30 keeps 105 without tax.
        Assert.Equal({113.4D, 115.5D, 105D}, {gudtSITZM(1).mdecDKINS, gudtSITZM(2).mdecDKINS, gudtSITZM(3).mdecDKINS})
    End Sub

    <Fact>
    Public Sub F10_TaxIncludedPriceGivesTaxExcluded()
        NewSession()
        ' The supplier enters tax-included prices; the sale price is given tax-included only.
        Scalar("UPDATE siire SET sougaku = 1 WHERE cd = 100")
        ' Only the tax-included cost and sale price entries are switched on, and they read the 原価
        ' and 売価 columns. The tax-excluded entries are set to Dummy.
        EditDefinition("Xml原価", "Dummy,原価税抜,0000,000,00000,001,0000,0010,0,",
                       "Xml原価S", "Dummy,原価税込,0001,012,00000,001,0000,0010,0,",
                       "Xml原価合計", "Dummy,原価合計税抜,0000,000,00000,001,0000,0009,0,",
                       "Xml売価", "Dummy,売価税抜,0000,000,00000,001,0000,0010,0,",
                       "Xml売価S", "Dummy,売価税込,0001,011,00000,001,0000,0010,0,")
        WriteCsv(ReadFile(), HEAD, Line(1, 20261201, 1, 1, 4901234567894, 2, 110), Line(1, 20190101, 2, 1, 4901234567894, 1, 100))
        Run(Sub(frm) Press(frm, Keys.F10))
        ' The tax-included cost gives the cost without tax. 110 / 1.10 = 100 in the 10% period,
        ' and 100 / 1.08 = 92.592… gives 92.59 for the 2019 date.
        Assert.Equal({100D, 92.59D}, {gudtSITZM(1).mdecDKIN, gudtSITZM(2).mdecDKIN})
        ' Supplier 100 enters tax-included prices, so the line total stays 2 × 110 = 220.
        Assert.Equal(220D, gudtSITZM(1).mdecDKEIS)
        ' The sale price 150 gives 150 / 1.10 = 136.36 and 150 / 1.08 = 138.89.
        Assert.Equal({136.36D, 138.89D}, {gudtSITZM(1).mdecUKIN, gudtSITZM(2).mdecUKIN})
    End Sub

    <Fact>
    Public Sub F10_FileLinkColumnDoesNotWidenTheLine()
        NewSession()
        ' The OK-file entry names a column beyond the 17 fields of the line. The line must still
        ' pass the length check.
        EditDefinition("Xml正常ファイル", "c:\Mate\READ_OK_FILE,OK_仕入File,0030,020,00000,000,0000,0000,0000,")
        WriteCsv(ReadFile(), HEAD, Line(1, 20261201, 1, 1, 4901234567894, 1, 100))
        Run(Sub(frm) Press(frm, Keys.F10))
        Assert.Equal(0, gudtSITZM(1).mintERR)
    End Sub

    <Fact>
    Public Sub F10_JanCheckDigitAndShiftJisBytes()
        NewSession()
        ' 品番 is read from the first blank column and is limited by its Shift_JIS byte count of 15.
        EditDefinition("Xml品番", "Dummy,品番,0001,008,00000,000,0000,0015,0,")
        ' Seven full-width letters and one 'a' make 7 × 2 + 1 = 15 bytes, which fits. Eight
        ' full-width letters make 16 bytes, which is too long. 49123456 is a valid EAN-8 (check
        ' digit 6), and 49123455 is not.
        WriteCsv(ReadFile(), HEAD,
                 Line(1, 20261201, 1, 1, 49123456, 1, 80).Replace(",,10,", ",ＡＢＣＤＥＦＧa,10,"),
                 Line(1, 20261201, 1, 2, 49123455, 1, 80).Replace(",,10,", ",ＡＢＣＤＥＦＧＨ,10,"),
                 Line(1, 20261201, 1, 3, 4900000000009, 1, 80))
        Run(Sub(frm) Press(frm, Keys.F10))
        Assert.Equal(0, gudtSITZM(1).mintERR)
        Assert.Equal("ＡＢＣＤＥＦＧa", gudtSITZM(1).mstrHINBAN)
        ' Both errors of one line are kept in order in mstrErr.
        Assert.Equal(",商品(49123455),品番(B)", gudtSITZM(2).mstrErr)
        ' A deleted product fails the master check.
        Assert.Equal(",商品(4900000000009)", gudtSITZM(3).mstrErr)
    End Sub

End Class
