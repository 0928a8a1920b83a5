' Stand-in for the maker's system record class (clsSYSTM), reading table systm of stubs/db.
Imports Npgsql

Namespace clsSYSTM
    ''' <summary>
    ''' In this stub, fncシステム_get fills mudtSYSTM(0) from table systm, matching its mintKAISYA.
    ''' </summary>
    Public Class mclsSYSTM
        Public Structure udtSYSTM
            Dim mintKAISYA As Integer
            Dim mintHASU As Integer
            Dim mintSIDENGYO As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYSTM(0) As udtSYSTM

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New udtSYSTM
        End Sub

        ''' <summary>System record of mudtSYSTM(0).mintKAISYA.</summary>
        Public Function fncシステム_get() As Boolean
            Dim dtb As DataTable = Query(mcnnMate, "SELECT hasu, sidengyo FROM systm WHERE kaisya = @p0", mudtSYSTM(0).mintKAISYA)
            If dtb.Rows.Count = 0 Then Return False
            mudtSYSTM(0).mintHASU = CInt(dtb.Rows(0)("hasu"))
            mudtSYSTM(0).mintSIDENGYO = CInt(dtb.Rows(0)("sidengyo"))
            Return True
        End Function
    End Class
End Namespace
