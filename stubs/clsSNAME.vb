' Stand-in for the maker's その他名 (other names) master class (clsSNAME), reading table sname of stubs/db.
Imports Npgsql

Namespace clsSNAME
    Public Class mclsSNAME
        Public Structure udtSNAME
            Dim mintKAISYA As Integer
            Dim mintMAIN As Integer
            Dim mlngSUB As Long
            Dim mstrNAME As String
            Dim mdecVALUE1 As Decimal
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>Record of company, main and sub of mudtSNAME(0).</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim dtb As DataTable = Query(mcnnMate, "SELECT name, value1 FROM sname WHERE kaisya = @p0 AND main = @p1 AND sub = @p2",
                                             .mintKAISYA, .mintMAIN, CInt(.mlngSUB))
                If dtb.Rows.Count = 0 Then Return False
                .mstrNAME = CStr(dtb.Rows(0)("name"))
                .mdecVALUE1 = CDec(dtb.Rows(0)("value1"))
            End With
            Return True
        End Function

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT main, sub FROM sname WHERE kaisya = @p0 ORDER BY main, sub", mintKaisya)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
