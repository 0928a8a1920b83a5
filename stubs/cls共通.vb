' Stand-in for the maker's common calculation classes (cls共通): rounding and consumption tax.
Namespace cls共通

    ''' <summary>Rounding of mdecInData to mintInKETA decimals: type 0 cut, 1 half up, 2 up.</summary>
    Public Class mcls4Out5in
        Public mdecInData As Decimal
        Public mintInType As Integer
        Public mintInKETA As Integer
        Public mdecOutData As Decimal

        Public Sub sub4Out5In()
            mdecOutData = Round(mdecInData, mintInType, mintInKETA)
        End Sub

        Friend Shared Function Round(ByVal decData As Decimal, ByVal intType As Integer, ByVal intKeta As Integer) As Decimal
            Dim decScale As Decimal = CDec(10 ^ intKeta)
            Select Case intType
                Case 1
                    Return Math.Round(decData, intKeta, MidpointRounding.AwayFromZero)
                Case 2
                    Return Math.Sign(decData) * Math.Ceiling(Math.Abs(decData) * decScale) / decScale
                Case Else
                    Return Math.Truncate(decData * decScale) / decScale
            End Select
        End Function
    End Class

    ''' <summary>Tax at mintTAX %: subTAXIN gives the tax-included mdecTAXInData of mdecTAXOutData, subTAXOut the reverse.</summary>
    Public Class mcls共通TAX
        Public mdecTAXInData As Decimal
        Public mdecTAXOutData As Decimal
        Public mintTAX As Integer
        Public mintInType As Integer
        Public mintInKeta As Integer

        Public Sub subTAXIN()
            mdecTAXInData = mcls4Out5in.Round(mdecTAXOutData * (100 + mintTAX) / 100, mintInType, mintInKeta)
        End Sub

        Public Sub subTAXOut()
            mdecTAXOutData = mcls4Out5in.Round(mdecTAXInData * 100 / (100 + mintTAX), mintInType, mintInKeta)
        End Sub
    End Class

End Namespace
