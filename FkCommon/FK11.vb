Option Explicit On

'********************************************************************************
'*  モジュール名 : FK11
'*  処理         : 倉庫別在庫の読込（倉庫別在庫マスタ M53_SOUKO_HIN の期首残と、期間内の仕入の累計）
'********************************************************************************
Public Module FK11

    ''' <summary>倉庫別在庫マスタの期首残（繰越）</summary>
    Public Structure gtypFK11ZaikoM
        ''' <summary>
        ''' Trimmed value read from M53. It stays "" when Read_M53_SOUKO_HIN finds no warehouse row,
        ''' because that path returns 15 before this field is set.
        ''' </summary>
        Dim ST_KAZN_YMD As String           '繰越日 yyyyMMdd
        ''' <summary>
        ''' Stored as pieces. It becomes cases only when Read_M53_SOUKO_HIN is given an 入数 above 0.
        ''' </summary>
        Dim ST_KAZN_SUR As Decimal          '繰越数量
        Dim ST_KAZN_KIN_NUKI As Decimal     '繰越金額（税抜）
    End Structure

    ''' <summary>期間内の在庫累計</summary>
    Public Structure gtypFK11RuikeiSum
        Dim SUR As Decimal                  '数量
        Dim ZEIOFF As Decimal               '金額（税抜）
    End Structure

    '********************************************************************************
    '*  機能   : 倉庫・商品の期首残と商品の在庫要否を読む
    '*  ref    : PI_IriSur....入数（0 より大きければ繰越数量をケース数にする）
    '*  戻り値 : 0:正常 15:倉庫別在庫マスタに無い（期首残 0） 負:エラー
    '********************************************************************************
    Public Function Read_M53_SOUKO_HIN(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByRef PO_ZaikoM As gtypFK11ZaikoM,
                                       ByRef PO_ZaikoYouhi As FKDef.genmZaikoYouhi, ByRef PO_ErrMsg As String, ByVal PI_IriSur As Decimal) As Integer
        ' Outputs are reset first, so a return of 15 or -255 leaves an empty date, zero amounts
        ' and 在庫要否 NotNeed rather than the caller's old values.
        PO_ErrMsg = ""
        PO_ZaikoM = New gtypFK11ZaikoM With {.ST_KAZN_YMD = ""}
        PO_ZaikoYouhi = FKDef.genmZaikoYouhi.NotNeed

        Dim ds As New DataSet
        ' The query is driven from M52 with a LEFT JOIN, so an existing 商品 gives a row even
        ' without an M53 record for this 倉庫. In that case the M53 columns come back as DBNull. The
        ' arguments fill @p0, @p1 and @p2 in order.
        Dim enmRet As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(
            "SELECT M52.ZAIKO_YOUHI, M53.ST_KAZN_YMD, M53.ST_KAZN_SUR, M53.ST_KAZN_KIN_NUKI FROM M52_HIN AS M52" &
            " LEFT JOIN M53_SOUKO_HIN AS M53 ON M53.KAISYA_CD = M52.KAISYA_CD AND M53.HIN_CD = M52.HIN_CD AND M53.SOUKO_CD = @p1" &
            " WHERE M52.KAISYA_CD = @p0 AND M52.HIN_CD = @p2", ds, "", FK01.gstrKaiCd, Trim(PI_SoukoCd), Trim(PI_HinCd))
        ' An Inv result from the adapter is reported as the 商品 not being registered, with the same
        ' code 15 that a missing M53 row returns.
        If enmRet = Com01Def.Com01Err.Inv Then
            PO_ErrMsg = "商品マスタに登録されていません。"
            Return 15
        ElseIf enmRet <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "倉庫別在庫マスタの読み込みに失敗しました。"
            Return -255
        End If

        Dim dr As DataRow = ds.Tables(0).Rows(0)
        ' 在庫要否 is set before the DBNull check below, so a 15 return for a missing warehouse row
        ' still hands back the 商品's setting.
        PO_ZaikoYouhi = CType(CInt(dr("ZAIKO_YOUHI")), FKDef.genmZaikoYouhi)
        ' A DBNull 繰越日 is read as "no M53 row" from the LEFT JOIN, and the 期首残 stays at zero.
        If IsDBNull(dr("ST_KAZN_YMD")) Then Return 15
        PO_ZaikoM.ST_KAZN_YMD = CStr(dr("ST_KAZN_YMD")).Trim
        PO_ZaikoM.ST_KAZN_SUR = CDec(dr("ST_KAZN_SUR"))
        PO_ZaikoM.ST_KAZN_KIN_NUKI = CDec(dr("ST_KAZN_KIN_NUKI"))
        ' Only the quantity is converted. For example, 24 pieces with 入数 12 give 2 cases, while
        ' the 税抜 amount is left unchanged. An 入数 of 0 or below keeps pieces.
        If PI_IriSur > 0 Then PO_ZaikoM.ST_KAZN_SUR /= PI_IriSur
        Return 0
    End Function

    '********************************************************************************
    '*  機能   : 倉庫・商品の、繰越日の翌日から基準日までの仕入（D31/D32）の数量・税抜金額の累計
    '*  ref    : PI_FromYmd.........繰越日（この日は含まない。空なら最初から）
    '*           PI_ToYmd...........基準日（空なら最後まで）
    '*           PI_JogaiDenBnrCd...除く伝票の伝票分類（"1":仕入。空なら除かない）
    '*           PI_JogaiDataNo.....除く伝票のデータNo
    '*           PI_ToYmdFukumu.....基準日の伝票を含める
    '*  戻り値 : 0:正常 負:エラー
    '********************************************************************************
    Public Function GetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_FromYmd As String, ByVal PI_ToYmd As String,
                                 ByRef PO_Sum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                                 ByVal PI_JogaiDenBnrCd As String, ByVal PI_JogaiDataNo As Integer, ByVal PI_ToYmdFukumu As Boolean) As Integer
        PO_ErrMsg = ""
        ' Cleared up front, so the error return leaves zeros in the sum.
        PO_Sum = New gtypFK11RuikeiSum

        ' An aggregate with no GROUP BY yields exactly one row, and ISNULL turns an empty match
        ' into 0. Reading Rows(0) below therefore always sees numbers.
        Dim strSql As String = "SELECT ISNULL(SUM(SB.SUR), 0) AS SUR, ISNULL(SUM(SB.ZEIOFF), 0) AS ZEIOFF" &
                               " FROM D31_SIR_HD AS SH INNER JOIN D32_SIR_BD AS SB ON SB.KAISYA_CD = SH.KAISYA_CD AND SB.DATA_NO = SH.DATA_NO" &
                               " WHERE SH.KAISYA_CD = @p0 AND SB.SOUKO_CD = @p1 AND SB.HIN_CD = @p2"
        ' Strict ">" leaves out slips dated on the 繰越日 itself, so counting starts from the next
        ' day.
        If Trim(PI_FromYmd) <> "" Then strSql &= " AND SH.DEN_YMD > @p3"
        ' PI_ToYmdFukumu switches between "<=" and "<", which decides whether slips dated on the
        ' 基準日 are counted.
        If Trim(PI_ToYmd) <> "" Then strSql &= If(PI_ToYmdFukumu, " AND SH.DEN_YMD <= @p4", " AND SH.DEN_YMD < @p4")
        ' Only 伝票分類 "1" excludes a slip, by its DATA_NO. Any other value counts every matching
        ' slip.
        If Trim(PI_JogaiDenBnrCd) = "1" Then strSql &= " AND SH.DATA_NO <> @p5"

        Dim ds As New DataSet
        ' All six values are always passed, so @p3 to @p5 keep fixed positions whichever optional
        ' clauses were appended above. The 基準日 goes through Com06_99toDD before binding.
        If FK01.gcnnMain.ExecuteAdapter(strSql, ds, "", FK01.gstrKaiCd, Trim(PI_SoukoCd), Trim(PI_HinCd),
                                        Trim(PI_FromYmd), Com06_99toDD(PI_ToYmd), PI_JogaiDataNo) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "在庫累計（仕入データ）の読み込みに失敗しました。"
            Return -255
        End If
        PO_Sum.SUR = CDec(ds.Tables(0).Rows(0)("SUR"))
        PO_Sum.ZEIOFF = CDec(ds.Tables(0).Rows(0)("ZEIOFF"))
        Return 0
    End Function

End Module
