' Stand-in for the maker's operator master class (clsTANTO), reading table tanto of stubs/db.
Imports Npgsql

Namespace clsTANTO
    ''' <summary>
    ''' In this stub, operators come from table tanto; fncTANTO_Check first resets name, password
    ''' and level, then fills them for mlngCD.
    ''' </summary>
    Public Class mclsTANTO
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String
        Public mintPassWord As Integer
        Public mintLevel As Integer

        ''' <summary>Operator mlngCD of mintKAISYA: name, password (0 = none) and level.</summary>
        Public Function fncTANTO_Check() As Boolean
            Dim dtb As DataTable = Query(mcnnMate, "SELECT name, password, level FROM tanto WHERE kaisya = @p0 AND cd = @p1", mintKAISYA, mlngCD)
            mstrTANTO_Name = ""
            mintPassWord = 0
            mintLevel = 0
            If dtb.Rows.Count = 0 Then Return False
            mstrTANTO_Name = CStr(dtb.Rows(0)("name"))
            mintPassWord = CInt(dtb.Rows(0)("password"))
            mintLevel = CInt(dtb.Rows(0)("level"))
            Return True
        End Function

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM tanto WHERE kaisya = @p0 ORDER BY cd", mintKAISYA)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
