Option Explicit On

'********************************************************************************
'*  モジュール名 : MDL_FK25
'*  処理         : 通貨情報（通貨コードと単価・金額の小数桁数）の一覧と、その中の位置を探す
'********************************************************************************
Public Module MDL_FK25

    ''' <summary>通貨情報</summary>
    Public Structure gtypFK25Tuka
        Public TUKA_CD As String        '通貨コード
        Public TANKA_KETA As Integer    '単価の小数桁数
        Public KIN_KETA As Integer      '金額の小数桁数
    End Structure

    '********************************************************************************
    '*  機能   : 通貨コードが一覧の何番目かを返す（前後の空白は無視）
    '*  戻り値 : 0 からの位置。無いときは -1
    '********************************************************************************
    Public Function FK25_GetTukaIdx(ByVal PI_TukaLst As List(Of gtypFK25Tuka), ByVal PI_TukaCd As String) As Integer
        ' A null list gives -1. Both codes are trimmed and a null code counts as "", so " USD" and
        ' "USD " match. The loop returns the first match, so with duplicate codes the lowest index
        ' wins.
        If PI_TukaLst Is Nothing Then Return -1
        For ii As Integer = 0 To PI_TukaLst.Count - 1
            If If(PI_TukaLst(ii).TUKA_CD, "").Trim = If(PI_TukaCd, "").Trim Then Return ii
        Next
        Return -1
    End Function

End Module
