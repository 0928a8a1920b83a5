' Stand-in for the maker's product master class (clsSYOHN), reading table syohn of stubs/db.
Imports Npgsql

Namespace clsSYOHN
    ''' <summary>
    ''' In this stub, product lookups query table syohn over mcnnMate. fncSyohn_Check_NoDelete
    ''' matches on mintKaisya, mintTenpo and mlngCd, and store 0 also matches. fnc商品_get matches on
    ''' the keys in mudtSYOHN(0), fills that record's other fields, and returns False when no row
    ''' matches.
    ''' </summary>
    Public Class mclsSYOHN
        Public Structure udtSYOHN
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            Dim mlngCD As Long
            Dim mstrNAME As String
            Dim mdecDKIN As Decimal
            Dim mdecDKINS As Decimal
            Dim mdecUKIN As Decimal
            Dim mdecUKINS As Decimal
            Dim mintSIIRE As Integer
            Dim mlngTANTO As Long
            Dim mintMAKER As Integer
            Dim mintBUMON As Integer
            Dim mintITAK As Integer
            Dim mstrHINBAN As String
            Dim mintCOLONO As Integer
            Dim mintSIZENO As Integer
            Dim mintKISETU As Integer
            Dim mstrCOLOR As String
            Dim mstrSSIZE As String
            Dim mintSIRTAX As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mbln有効(80) As Boolean
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        Public mudtSYOHN(0) As udtSYOHN

        Public Sub sub商品_Clear_All()
            mudtSYOHN(0) = New udtSYOHN
        End Sub

        ''' <summary>Product mlngCd of store mintTenpo (or of all stores, store 0) that is not deleted.</summary>
        Public Function fncSyohn_Check_NoDelete() As Boolean
            Dim dtb As DataTable = Query(mcnnMate, "SELECT 1 FROM syohn WHERE kaisya = @p0 AND tenpo IN (@p1, 0) AND jan = @p2 AND delflg = 0",
                                         mintKaisya, mintTenpo, mlngCd)
            Return dtb.Rows.Count > 0
        End Function

        ''' <summary>Record of company, store and JAN of mudtSYOHN(0).</summary>
        Public Function fnc商品_get() As Boolean
            With mudtSYOHN(0)
                Dim dtb As DataTable = Query(mcnnMate, "SELECT * FROM syohn WHERE kaisya = @p0 AND tenpo = @p1 AND jan = @p2", .mintKAISYA, .mintTENPO, .mlngCD)
                If dtb.Rows.Count = 0 Then Return False
                Dim row As DataRow = dtb.Rows(0)
                .mstrNAME = CStr(row("name"))
                .mdecDKIN = CDec(row("dkin")) : .mdecDKINS = CDec(row("dkins"))
                .mdecUKIN = CDec(row("ukin")) : .mdecUKINS = CDec(row("ukins"))
                .mintSIIRE = CInt(row("siire")) : .mlngTANTO = CLng(row("tanto"))
                .mintMAKER = CInt(row("maker")) : .mintBUMON = CInt(row("bumon")) : .mintITAK = CInt(row("itak"))
                .mstrHINBAN = CStr(row("hinban")) : .mintCOLONO = CInt(row("colono")) : .mintSIZENO = CInt(row("sizeno"))
                .mintKISETU = CInt(row("kisetu")) : .mstrCOLOR = CStr(row("color")) : .mstrSSIZE = CStr(row("ssize"))
                .mintSIRTAX = CInt(row("sirtax"))
            End With
            Return True
        End Function
    End Class
End Namespace
