Option Explicit On

'********************************************************************************
'*  モジュール名 : Com07
'*  処理         : 端数処理・消費税計算の共通関数
'*  備考         : 端数は絶対値で処理し、符号を戻す（-12.5 の切捨ては -12）
'********************************************************************************
Public Module Com07

    ''' <summary>端数処理区分。値はマスタの端数区分（0:切捨 1:切上 2:四捨五入）と同じ</summary>
    Public Enum Com07_RoundKbn
        Down = 0      '切捨て
        Up = 1        '切上げ
        UpDown = 2    '四捨五入
    End Enum

    ''' <summary>消費税区分</summary>
    Public Enum Com07_Zeikbn
        Soto = 0      '外税
        Uti = 1       '内税
    End Enum

    '********************************************************************************
    '*  機能   : 小数点以下 PI_Place 桁に端数処理する
    '*  ref    : PI_Raise...True なら桁あふれ等の例外を呼出し元に返す（False なら 0 を返す）
    '********************************************************************************
    Public Function COM07_RoundDecimal(ByVal PI_Value As Decimal, ByVal PI_Place As Integer, ByVal PI_Kbn As Com07_RoundKbn, ByVal PI_Raise As Boolean) As Decimal
        Try
            ' 10 ^ PI_Place is computed as a Double and then converted. PI_Place 2 scales by 100,
            ' and a negative place rounds to tens or hundreds: place -1 turns 125 into 130 with
            ' UpDown.
            Dim decScale As Decimal = CDec(10 ^ PI_Place)
            ' Working on the absolute value makes Up and UpDown move away from zero on both sides:
            ' 1.25 to one place with Up gives 1.3, and -1.25 gives -1.3.
            Dim decAbs As Decimal = Math.Abs(PI_Value) * decScale
            Select Case PI_Kbn
                Case Com07_RoundKbn.Down
                    decAbs = Decimal.Truncate(decAbs)
                Case Com07_RoundKbn.Up
                    decAbs = Decimal.Ceiling(decAbs)
                Case Else
                    decAbs = Decimal.Round(decAbs, 0, MidpointRounding.AwayFromZero)
            End Select
            ' The sign is restored last; a zero input gives 0 because Math.Sign returns 0.
            Return Math.Sign(PI_Value) * decAbs / decScale
        Catch ex As Exception
            ' An overflow from scaling a very large value is rethrown only when PI_Raise is True.
            ' Otherwise 0 is returned, which cannot be told apart from a true zero result.
            If PI_Raise Then Throw
            Return 0
        End Try
    End Function

    '********************************************************************************
    '*  機能   : 金額と税率(%)から税抜額と消費税額を求める
    '*  ref    : PI_Zeikbn...Uti=金額は税込 , Soto=金額は税抜
    '********************************************************************************
    Public Sub COM07_CalcZeiOff(ByVal PI_Kin As Decimal, ByVal PI_Zeirit As Decimal, ByVal PI_Zeikbn As Com07_Zeikbn,
                                ByVal PI_RoundKbn As Com07_RoundKbn, ByRef PO_ZeiOff As Decimal, ByRef PO_Zei As Decimal)
        If PI_Zeikbn = Com07_Zeikbn.Uti Then
            ' For a tax-included amount, the tax is the rate's share of 100 plus the rate: 1100 at
            ' 10 gives 1100*10/110 = 100. The net is found by subtraction, so net plus tax always
            ' equals PI_Kin.
            PO_Zei = COM07_RoundDecimal(PI_Kin * PI_Zeirit / (100 + PI_Zeirit), 0, PI_RoundKbn, True)
            PO_ZeiOff = PI_Kin - PO_Zei
        Else
            PO_ZeiOff = PI_Kin
            ' For a tax-excluded amount, the amount is the net and the tax is the rate's share of
            ' it, rounded to whole units. Both calls pass True, so an overflow reaches the caller.
            PO_Zei = COM07_RoundDecimal(PI_Kin * PI_Zeirit / 100, 0, PI_RoundKbn, True)
        End If
    End Sub

End Module
