Namespace cls共通

    ''' <summary>
    ''' 端数処理: mdecInData を小数 mintInKETA 桁に丸めて mdecOutData に返す。
    ''' mintInType 0=四捨五入 (0 から遠い方へ), 1=切り捨て, 2=切り上げ (いずれも 0 を基準に)。
    ''' </summary>
    Public Class mcls4Out5in

        Public mdecInData As Decimal
        Public mintInType As Integer
        Public mintInKETA As Integer
        Public mdecOutData As Decimal

        Public Sub sub4Out5In()
            Dim decP As Decimal = CDec(10 ^ mintInKETA)
            Dim decV As Decimal = mdecInData * decP
            Select Case mintInType
                Case 1 '切り捨て
                    decV = Math.Truncate(decV)
                Case 2 '切り上げ
                    decV = Math.Sign(decV) * Math.Ceiling(Math.Abs(decV))
                Case Else '四捨五入
                    decV = Math.Round(decV, MidpointRounding.AwayFromZero)
            End Select
            mdecOutData = decV / decP
        End Sub

    End Class

End Namespace
