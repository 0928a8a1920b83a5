' Stand-in for the maker's class master class (clsCLASS), reading table class of stubs/db.
Imports Npgsql

Namespace clsCLASS
    Public Class mclsCLASS
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM class WHERE kaisya = @p0 ORDER BY cd", mintKaisya)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
