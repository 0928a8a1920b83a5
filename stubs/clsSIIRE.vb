' Stand-in for the maker's supplier master class (clsSIIRE), reading table siire of stubs/db.
Imports Npgsql

Namespace clsSIIRE
    Public Class mclsSIIRE
        Public Structure udtSIIRE
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNAME As String
            ''' <summary>帳合先</summary>
            Dim mintCYOUAI As Integer
            ''' <summary>1: prices entered tax-included</summary>
            Dim mintSOUGAKU As Integer
        End Structure

        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mstrSIIRE_Name As String
        Public mudtSIIRE(0) As udtSIIRE

        Public Sub sub_Clear_All()
            mudtSIIRE(0) = New udtSIIRE
        End Sub

        ''' <summary>Name of supplier mintCD of mintKAISYA into mstrSIIRE_Name.</summary>
        Public Function fncSIIRE_Check() As Boolean
            Dim dtb As DataTable = Query(mcnnMate, "SELECT name FROM siire WHERE kaisya = @p0 AND cd = @p1", mintKAISYA, mintCD)
            mstrSIIRE_Name = ""
            If dtb.Rows.Count = 0 Then Return False
            mstrSIIRE_Name = CStr(dtb.Rows(0)("name"))
            Return True
        End Function

        ''' <summary>Record of company and code of mudtSIIRE(0).</summary>
        Public Function fnc仕入先_get() As Boolean
            With mudtSIIRE(0)
                Dim dtb As DataTable = Query(mcnnMate, "SELECT name, cyouai, sougaku FROM siire WHERE kaisya = @p0 AND cd = @p1", .mintKAISYA, .mintCD)
                If dtb.Rows.Count = 0 Then Return False
                .mstrNAME = CStr(dtb.Rows(0)("name"))
                .mintCYOUAI = CInt(dtb.Rows(0)("cyouai"))
                .mintSOUGAKU = CInt(dtb.Rows(0)("sougaku"))
            End With
            Return True
        End Function

        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            FillKeys(dtb, mcnnMate, "SELECT cd FROM siire WHERE kaisya = @p0 ORDER BY cd", mintKAISYA)
            Return dtb.Rows.Count > 0
        End Function
    End Class
End Namespace
