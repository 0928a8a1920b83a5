' Stand-in helper of the shared library: parameterised queries against the PostgreSQL stand-in (stubs/db).
Imports Npgsql

Friend Module StubSql

    ''' <summary>Runs a query with @p0, @p1 … bound to the values in order.</summary>
    Friend Function Query(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray values() As Object) As DataTable
        Dim dtb As New DataTable
        Using cmd As NpgsqlCommand = NewCommand(cnn, strSQL, values)
            Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                dtb.Load(rdr)
            End Using
        End Using
        Return dtb
    End Function

    Friend Function NewCommand(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray values() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(strSQL, cnn)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>Fills the columns the caller added to dtbTo (matched by name) from the query's rows.</summary>
    Friend Sub FillKeys(ByVal dtbTo As DataTable, ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray values() As Object)
        dtbTo.Clear()
        For Each row As DataRow In Query(cnn, strSQL, values).Rows
            Dim newRow As DataRow = dtbTo.NewRow
            For Each col As DataColumn In dtbTo.Columns
                If row.Table.Columns.Contains(col.ColumnName) Then newRow(col) = row(col.ColumnName)
            Next
            dtbTo.Rows.Add(newRow)
        Next
    End Sub

    Friend Function Nz(ByVal value As Object) As Object
        Return If(IsDBNull(value), Nothing, value)
    End Function

End Module
