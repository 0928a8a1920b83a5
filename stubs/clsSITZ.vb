' Stand-in for the maker's purchase slip class (clsSITZ): writes one slip (header sitzt, lines sitzm of stubs/db).
Imports Npgsql

Namespace clsSITZ
    Public Class mclsSITZ

        ''' <summary>伝票明細1行</summary>
        Public Structure SITZM_Line
            Dim intLine As Integer
            Dim lngTANTO As Long
            Dim intMAKER As Integer
            Dim intBUMON As Integer
            Dim lngJAN As Long
            Dim intTOKUBAI As Integer
            Dim intHAHOU As Integer
            Dim intITAK As Integer
            Dim intTAXKUBN As Integer
            Dim decKOSU As Decimal
            Dim decDKIN, decDKINS, decDKINN As Decimal
            Dim decUKIN, decUKINS, decUKINN As Decimal
            Dim decDKEI, decDKEIS, decDKEIN As Decimal
            Dim decUKEI, decUKEIS, decUKEIN As Decimal
            Dim intZKOSIN As Integer
            Dim strHINBAN As String
            Dim intCOLONO As Integer
            Dim intSIZENO As Integer
            Dim intKISETU As Integer
            Dim strCOLONAME As String
            Dim strSIZENAME As String
            Dim intERR As Integer
        End Structure

        ''' <summary>伝票合計</summary>
        Public Structure SITZT_Data
            Dim intGYO As Integer
            Dim lngTANTO As Long
            Dim decTKOSU As Decimal
            Dim decTDKEI, decTDKEIS, decTDKEIN As Decimal
            Dim decTUKEI, decTUKEIS, decTUKEIN As Decimal
            Dim decSZEI_TAISYO_D, decSZEI_TAISYO_U As Decimal
            Dim decUZEI_TAISYO_D, decUZEI_TAISYO_U As Decimal
            Dim decHZEI_TAISYO_D, decHZEI_TAISYO_U As Decimal
            Dim decNEBIKI As Decimal
            Dim decSORYO As Decimal
            Dim decTAXKIN As Decimal
            Dim intITAK As Integer
            Dim decSKEI As Decimal
            Dim lngTEGATA As Long
            Dim intTEDATE As Integer
            Dim decTESURYO As Decimal
            Dim lngZAN As Long
            Dim strMEMO As String
            Dim intDENPR As Integer
        End Structure

        ''' <summary>伝票キー</summary>
        Public Structure SITZ_Key
            Dim intKAISYA As Integer
            Dim intS_DATE As Integer
            Dim intTENPO As Integer
            Dim intKUBN As Integer
            Dim intSIIRE As Integer
            Dim intSEQ As Integer
            Dim intDDATE As Integer
            Dim intDENP As Integer
            Dim intCYOUAI As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mlngTANTO As Long
        Public mstrPGMID As String
        Public mintTNMTNO As Integer
        Public mudtM() As SITZM_Line
        Public mintM_udt_Max As Integer
        Public mudtT As SITZT_Data
        Public mudtKey As SITZ_Key
        ''' <summary>1: line numbers from the data, else 1, 2, …</summary>
        Public PintInsert_Gyo_Type As Integer
        ''' <summary>True: each line keeps the operator of its data</summary>
        Public gblnUseDataTanto As Boolean

        ''' <summary>Writes the slip (mudtKey, mudtT, mudtM(1..mintM_udt_Max)) in one transaction.</summary>
        Public Function FncSITZ_Insert_Syori() As Boolean
            If mintM_udt_Max < 1 Then Return True
            Dim trn As NpgsqlTransaction = mcnnMate.BeginTransaction()
            Try
                Dim k As SITZ_Key = mudtKey
                Dim cmd As NpgsqlCommand = NewCommand(mcnnMate,
                    "SELECT COALESCE(MAX(seq), 0) + 1 FROM sitzt WHERE kaisya = @p0 AND s_date = @p1 AND tenpo = @p2 AND kubn = @p3 AND siire = @p4",
                    k.intKAISYA, k.intS_DATE, k.intTENPO, k.intKUBN, k.intSIIRE)
                cmd.Transaction = trn
                k.intSEQ = CInt(cmd.ExecuteScalar())

                With mudtT
                    cmd = NewCommand(mcnnMate,
                        "INSERT INTO sitzt (kaisya, s_date, tenpo, kubn, siire, seq, ddate, denp, cyouai, tanto, tkosu, tdkei, tdkeis, tdkein, " &
                        "tukei, tukeis, tukein, szei_taisyo_d, szei_taisyo_u, uzei_taisyo_d, uzei_taisyo_u, hzei_taisyo_d, hzei_taisyo_u, " &
                        "nebiki, soryo, taxkin, gyosu, pgmid, tnmtno) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, " &
                        "@p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28)",
                        k.intKAISYA, k.intS_DATE, k.intTENPO, k.intKUBN, k.intSIIRE, k.intSEQ, k.intDDATE, k.intDENP, k.intCYOUAI, mlngTANTO,
                        .decTKOSU, .decTDKEI, .decTDKEIS, .decTDKEIN, .decTUKEI, .decTUKEIS, .decTUKEIN,
                        .decSZEI_TAISYO_D, .decSZEI_TAISYO_U, .decUZEI_TAISYO_D, .decUZEI_TAISYO_U, .decHZEI_TAISYO_D, .decHZEI_TAISYO_U,
                        .decNEBIKI, .decSORYO, .decTAXKIN, mintM_udt_Max, If(mstrPGMID, ""), mintTNMTNO)
                End With
                cmd.Transaction = trn
                cmd.ExecuteNonQuery()

                For i As Integer = 1 To mintM_udt_Max
                    With mudtM(i)
                        cmd = NewCommand(mcnnMate,
                            "INSERT INTO sitzm (kaisya, s_date, tenpo, kubn, siire, seq, gyo, line, tanto, maker, bumon, jan, tokubai, hahou, itak, " &
                            "taxkubn, kosu, dkin, dkins, dkinn, ukin, ukins, ukinn, dkei, dkeis, dkein, ukei, ukeis, ukein, zkosin, hinban, colono, " &
                            "sizeno, kisetu, coloname, sizename, err) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, " &
                            "@p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, " &
                            "@p32, @p33, @p34, @p35, @p36)",
                            k.intKAISYA, k.intS_DATE, k.intTENPO, k.intKUBN, k.intSIIRE, k.intSEQ,
                            If(PintInsert_Gyo_Type = 1, .intLine, i), .intLine, If(gblnUseDataTanto, .lngTANTO, mlngTANTO),
                            .intMAKER, .intBUMON, .lngJAN, .intTOKUBAI, .intHAHOU, .intITAK, .intTAXKUBN, .decKOSU,
                            .decDKIN, .decDKINS, .decDKINN, .decUKIN, .decUKINS, .decUKINN,
                            .decDKEI, .decDKEIS, .decDKEIN, .decUKEI, .decUKEIS, .decUKEIN,
                            .intZKOSIN, If(.strHINBAN, ""), .intCOLONO, .intSIZENO, .intKISETU, If(.strCOLONAME, ""), If(.strSIZENAME, ""), .intERR)
                    End With
                    cmd.Transaction = trn
                    cmd.ExecuteNonQuery()
                Next
                trn.Commit()
                Return True
            Catch ex As Exception
                trn.Rollback()
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR_LOG(mstrPGMID, "仕入伝票登録エラー", ex)
                Return False
            End Try
        End Function

    End Class
End Namespace
