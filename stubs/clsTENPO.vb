' Stand-in for the maker's store master class (clsTENPO), reading table tenpo of stubs/db.
Imports Npgsql

Namespace clsTENPO
    Public Class mclsTENPO
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer

        ''' <summary>All stores of the company into the key columns of dtb.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM tenpo WHERE kaisya = @p0 ORDER BY cd", mintKAISYA)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
