' Stand-in for the maker's department master class (clsBUMON), reading table bumon of stubs/db.
Imports Npgsql

Namespace clsBUMON
    Public Class mclsBUMON
        Public Structure udtBUMON
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNAME As String
            ''' <summary>消費税Ｃ (tax master code)</summary>
            Dim mintTAXNO As Integer
            ''' <summary>仕入税込区分 (0 外, 1 内, 2 非)</summary>
            Dim mintSIRTAX As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mudtBUMON(0) As udtBUMON

        Public Sub sub部門_Clear_All()
            mudtBUMON(0) = New udtBUMON
        End Sub

        Public Function fnc部門_get() As Boolean
            With mudtBUMON(0)
                Dim dtb As DataTable = Query(mcnnMate, "SELECT name, taxno, sirtax FROM bumon WHERE kaisya = @p0 AND cd = @p1", .mintKAISYA, .mintCD)
                If dtb.Rows.Count = 0 Then Return False
                .mstrNAME = CStr(dtb.Rows(0)("name"))
                .mintTAXNO = CInt(dtb.Rows(0)("taxno"))
                .mintSIRTAX = CInt(dtb.Rows(0)("sirtax"))
            End With
            Return True
        End Function

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM bumon WHERE kaisya = @p0 ORDER BY cd", mintKaisya)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
