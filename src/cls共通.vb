Namespace Global.cls共通

    ''' <summary>
    ''' Tax on a price: subTAXIN works out the tax-included price from the tax-excluded one, subTAXOut
    ''' the reverse. The tax is rounded by mintInType at mintInKeta decimals.
    ''' </summary>
    Public Class mclsTAX
        Public mdecTAXOutData As Decimal                '税抜額
        Public mdecTAXInData As Decimal                 '税込額
        Public mintTAX As Integer                       '税率（％）
        Public mintInType As Integer                    '端数処理 0:切捨て 1:四捨五入 2:切上げ
        Public mintInKeta As Integer                    '残す小数桁数

        Public Sub subTAXIN()
            mdecTAXInData = mdecTAXOutData + fnc端数処理(mdecTAXOutData * mintTAX / 100)
        End Sub

        Public Sub subTAXOut()
            mdecTAXOutData = mdecTAXInData - fnc端数処理(mdecTAXInData * mintTAX / (100 + mintTAX))
        End Sub

        Private Function fnc端数処理(decTAX As Decimal) As Decimal
            Dim decKeta As Decimal = CDec(10 ^ mintInKeta)
            Select Case mintInType
                Case 1
                    Return Math.Round(decTAX, mintInKeta, MidpointRounding.AwayFromZero)
                Case 2
                    Return Math.Ceiling(decTAX * decKeta) / decKeta
                Case Else
                    Return Math.Floor(decTAX * decKeta) / decKeta
            End Select
        End Function
    End Class

    ''' <summary>
    ''' JAN codes: the last digit is the check digit of the others.
    ''' </summary>
    Public Class mClsＪＡＮ管理
        Public mlngInJAN As Long

        Public Function fncＪＡＮ_Chk() As Boolean
            Return mlngInJAN Mod 10 = fncチェックデジット(mlngInJAN \ 10)
        End Function

        ''' <summary>
        ''' The check digit of a JAN code's other digits: from the right they weigh 3, 1, 3, ...
        ''' </summary>
        Public Shared Function fncチェックデジット(lngBody As Long) As Integer
            Dim intSum As Integer = 0
            Dim intWeight As Integer = 3
            Do While 0 < lngBody
                intSum += CInt(lngBody Mod 10) * intWeight
                intWeight = 4 - intWeight
                lngBody \= 10
            Loop
            Return (10 - intSum Mod 10) Mod 10
        End Function
    End Class

End Namespace
