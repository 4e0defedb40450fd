' Computes sales figures for aggregation: a gross margin ratio from amount and cost, and an
' average unit price from quantity and amount, each returning 0 instead of dividing by zero.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Module MDL_BI01_001
    Private m_Result() As typResult

    '集計用
    Private m_Com01 As Com01
    Private m_Kikan() As typKikan
    Private m_KikanLst As New System.Collections.Generic.List(Of typKikan)

#Region "粗利計算"
    '------------------------------------------------------------------------------------------------------------------
    '概要　: 集計、計算
    '引数　: PI_Kin:金額、PI_Genka：原価金額
    '詳細  : 粗利計算
    '------------------------------------------------------------------------------------------------------------------
    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, ByVal PI_Genka As Decimal) As Decimal
        Dim WW_Ret As Decimal

        ' A zero amount returns 0 so the division below cannot fail.
        If PI_Kin = 0 Then
            Return 0
        End If

        ' The ratio goes negative when cost exceeds amount; e.g. amount 300, cost 200 gives 100 /
        ' 300 = 0.333...
        WW_Ret = (PI_Kin - PI_Genka) / PI_Kin
        ' Passes 2 digits and the Down rounding kind to Com07.COM07_RoundDecimal.
        WW_Ret = CDec(Com07.COM07_RoundDecimal(WW_Ret, 2, Com07.Com07_RoundKbn.Down, False))

        CalcArariRitu = WW_Ret
    End Function
#End Region

#Region "平均単価計算"
    '------------------------------------------------------------------------------------------------------------------
    '概要　: 集計、計算
    '引数　: PI_Sur:数量、PI_Kin:金額
    '詳細  : 平均単価計算
    '------------------------------------------------------------------------------------------------------------------
    Public Function CalcAvgTnk(ByVal PI_Sur As Decimal, ByVal PI_Kin As Decimal) As Decimal
        Dim WW_Ret As Decimal

        ' A zero quantity returns 0 rather than dividing.
        If PI_Sur = 0 Then
            Return 0
        End If

        ' Not rounded, unlike the margin ratio; e.g. amount 1000 over quantity 3 keeps 333.33...
        ' at full Decimal precision.
        WW_Ret = (PI_Kin / PI_Sur)

        CalcAvgTnk = WW_Ret
    End Function
#End Region

End Module
