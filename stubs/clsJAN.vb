' Stand-in for the maker's JAN code class (clsJAN): format check of EAN-13 / EAN-8 codes.
Namespace clsJAN
    Public Class mclsJAN
        Public mlngInJAN As Long

        ''' <summary>True when mlngInJAN has 8 or 13 digits and a right check digit.</summary>
        Public Function fncＪＡＮ_Chk() As Boolean
            Dim strJAN As String = mlngInJAN.ToString
            If strJAN.Length <> 8 AndAlso strJAN.Length <> 13 Then Return False
            Dim intSum As Integer = 0
            ' Weights 3 and 1 alternate from the digit left of the check digit.
            For i As Integer = strJAN.Length - 2 To 0 Step -1
                intSum += CInt(strJAN.Substring(i, 1)) * If((strJAN.Length - 2 - i) Mod 2 = 0, 3, 1)
            Next
            Return (10 - intSum Mod 10) Mod 10 = CInt(strJAN.Substring(strJAN.Length - 1))
        End Function
    End Class
End Namespace
