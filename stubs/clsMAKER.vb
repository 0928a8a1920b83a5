' Stand-in for the maker's maker master class (clsMAKER), reading table maker of stubs/db.
Imports Npgsql

Namespace clsMAKER
    Public Class mclsMAKER
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM maker WHERE kaisya = @p0 ORDER BY cd", mintKaisya)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
