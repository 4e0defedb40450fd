Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_D81_Sha
'*  処理     : 支払伝票のデータクラス。データ削除（MDL_C30_003）が接続を渡して生成する
'*             （削除そのものは MDL_C30_003 の SQL が行い、この生成のほかに呼ぶものはない）
'********************************************************************************
Public Class CLS_D81_Sha

    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用

    ''' <summary>
    ''' A CLS_D81_Sha can only come into being with a non-Nothing Com01, because Nothing makes the
    ''' constructor throw; the ByRef argument is only read, never reassigned.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_D81_Sha初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

End Class
