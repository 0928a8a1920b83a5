' Stand-in for the maker's tax master class (clsTAXMF), reading table taxmf of stubs/db.
Imports Npgsql

Namespace clsTAXMF
    Public Class mclsTAXMF
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mintCD As Integer
        ''' <summary>Date from which mdecRITU2 applies (0: RITU1 always)</summary>
        Public mintZDATE As Integer
        Public mdecRITU1 As Decimal
        Public mdecRITU2 As Decimal

        Public Function fncTAXMF_Check() As Boolean
            Dim dtb As DataTable = Query(mcnnMate, "SELECT zdate, ritu1, ritu2 FROM taxmf WHERE kaisya = @p0 AND cd = @p1", mintKAISYA, mintCD)
            If dtb.Rows.Count = 0 Then Return False
            mintZDATE = CInt(dtb.Rows(0)("zdate"))
            mdecRITU1 = CDec(dtb.Rows(0)("ritu1"))
            mdecRITU2 = CDec(dtb.Rows(0)("ritu2"))
            Return True
        End Function
    End Class
End Namespace
