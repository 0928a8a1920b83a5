' Stand-in for the maker's item number master class (clsHINBAN), reading table hinban of stubs/db.
Imports Npgsql

Namespace clsHINBAN
    Public Class mclsHINBAN
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT maker, hinban FROM hinban WHERE kaisya = @p0 ORDER BY maker, hinban", mintKAISYA)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
