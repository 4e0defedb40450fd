Option Explicit On

'********************************************************************************
'*  モジュール名 : FK08
'*  処理         : 伝票入力で商品を入れたときの単価を求める
'*                 売上単価：得意先・納入先別の数量別単価（M56_T_N_HIN_SUR_TNK）に数量の合う行があれば
'*                 その単価、なければ商品マスタ（M52_HIN）の単価種類の売価に得意先の掛率を掛けたもの
'*                 仕入単価：商品マスタの標準仕入単価
'*  戻り値       : 0:正常 15:商品なし -255:エラー
'********************************************************************************
Public Module FK08

    ''' <summary>単価の税区分</summary>
    Public Enum FK08ZeiType
        ''' <summary>
        ''' Works out the unit price for a product entered on a slip. GetUriTnk first looks for a
        ''' quantity-band price in M56_T_N_HIN_SUR_TNK, trying the delivery destination's rows and
        ''' then the customer-wide rows. Only when neither matches does it fall back to a M52_HIN
        ''' price column, optionally multiplied by the customer's rate, and PO_FindMode tells the
        ''' caller which path supplied the price. GetSirTnk reads a single M52_HIN purchase price
        ''' column and rounds it. Both functions bind FK01.gstrKaiCd as the company and return 0, 15
        ''' when no product is found, or -255.
        ''' </summary>
        Nuki = 0      '税抜単価
        ''' <summary>
        ''' Komi selects the columns ending in KOMI. Any other value falls back to the NUKI columns.
        ''' </summary>
        Komi = 1      '税込単価
    End Enum

    ''' <summary>GetUriTnk の単価の出所</summary>
    Public Enum FK08GetUriTnk_SorceTable
        ''' <summary>
        ''' This is also the value left after any error and after a blank product code.
        ''' </summary>
        None = 0      '数量別単価ではない（商品マスタの売価）
        SurTnk = 1    '得意先・納入先別の数量別単価
    End Enum

    ''' <summary>売上単価を求める得意先の条件</summary>
    Public Structure gtypFK08UriTnkArg
        Public TOKSK_CD As String                               '得意先コード
        ''' <summary>
        ''' Only 1 to 4 pick a numbered price column. 0 or any other value uses the standard price,
        ''' and case prices ignore this field.
        ''' </summary>
        Public TKA_SYURUI As Integer                            '単価種類（0:標準売価 1～4:売価1～4）
        ''' <summary>
        ''' A percentage: 85 multiplies the master price by 0.85. It is used only on the
        ''' master-price path.
        ''' </summary>
        Public TKA_KAKE_RATE As Decimal                         '掛率（%、0 は掛けない）
        Public ZeiType As FK08ZeiType                           '税抜／税込の単価
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl                 '税端数区分
        ''' <summary>
        ''' Converted by integer value to Com07.Com07_RoundKbn when the price is rounded.
        ''' </summary>
        Public KNG_HSU_FL As FKDef.genmKngHsuFl                 '金額端数区分（掛率を掛けた単価の端数）
        ''' <summary>
        ''' Only TokNouHin makes GetUriTnk try the delivery destination's own band rows.
        ''' </summary>
        Public TOKHIN_TANKA_KBN As FKDef.genmTokhinTankaKbn     '得意先別品名単価区分
    End Structure

    ''' <summary>仕入単価を求める条件</summary>
    Public Structure gtypFK08SirTnkArg
        Public ZeiType As FK08ZeiType                           '税抜／税込の単価
        ''' <summary>
        ''' GetSirTnk always rounds with this value, whereas GetUriTnk rounds only when it applies
        ''' the rate.
        ''' </summary>
        Public KNG_HSU_FL As FKDef.genmKngHsuFl                 '金額端数区分
    End Structure

    '********************************************************************************
    '*  機能   : 売上単価を求める
    '*  引数   : PI_Arg          得意先の条件
    '*           PI_TankaKeta    単価の小数桁数（掛率を掛けた単価を丸める桁）
    '*           PI_NounyuCd     納入先コード（"" は得意先全体の行だけを見る）
    '*           PI_HinCd        商品コード
    '*           PI_TankaFl      バラ単価／ケース単価
    '*           PI_Sur          数量（バラ）
    '*           PI_CaseSur      ケース数（ケース単価のとき数量別単価の数量に使う）
    '*           PO_Tanka        単価
    '*           PO_FindMode     単価の出所
    '*           PI_KakerituYouhi 掛率を掛けるか（商品の掛率要否も Need のときだけ掛ける）
    '********************************************************************************
    Public Function GetUriTnk(ByRef PI_Arg As gtypFK08UriTnkArg, ByVal PI_TankaKeta As Integer,
                              ByVal PI_NounyuCd As String, ByVal PI_HinCd As String,
                              ByVal PI_TankaFl As FKDef.genmTankaFl, ByVal PI_Sur As Decimal, ByVal PI_CaseSur As Decimal,
                              ByRef PO_Tanka As Decimal, ByRef PO_FindMode As FK08GetUriTnk_SorceTable,
                              ByVal PI_KakerituYouhi As FKDef.genmKakerituYouhi) As Integer
        Dim ds As DataSet = Nothing
        Dim strCol As String = If(PI_Arg.ZeiType = FK08ZeiType.Komi, "KOMI", "NUKI")

        ' Outputs are reset before any exit, so every non-zero return leaves a price of 0 and a
        ' mode of None.
        PO_Tanka = 0
        PO_FindMode = FK08GetUriTnk_SorceTable.None
        Try
            ' A Nothing or blank code returns 15 without any query. ds is still Nothing at that
            ' point, which is why Finally checks it.
            If If(PI_HinCd, "").Trim = "" Then Return 15

            '得意先・納入先別の数量別単価（納入先の行、なければ得意先全体の行）
            Dim lstNounyu As New List(Of String)
            ' The delivery code is tried first only when the customer uses per-destination prices
            ' and a delivery code is given.
            If PI_Arg.TOKHIN_TANKA_KBN = FKDef.genmTokhinTankaKbn.TokNouHin AndAlso If(PI_NounyuCd, "").Trim <> "" Then
                lstNounyu.Add(PI_NounyuCd.Trim)
            End If
            ' Seven spaces act as the customer-wide NOUNYU_CD key, and this key is always tried
            ' last.
            lstNounyu.Add(Space(7))
            For Each strNounyu As String In lstNounyu
                ds = New DataSet
                ' TOP 1 ordered by TO_SUR picks the smallest band ceiling at or above the
                ' quantity. For example, with ceilings 10, 50 and 999 and a quantity of 30, the 50
                ' row is used. Case prices compare the case count, and all other prices compare
                ' the piece quantity.
                Select Case FK01.gcnnMain.ExecuteAdapter(
                        "SELECT TOP 1 ENDU_TNK_" & strCol & " AS TANKA FROM M56_T_N_HIN_SUR_TNK " &
                        "WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1 AND NOUNYU_CD = @p2 AND HIN_CD = @p3 AND TANKA_FL = @p4 AND TO_SUR >= @p5 " &
                        "ORDER BY TO_SUR", ds, "",
                        FK01.gstrKaiCd, If(PI_Arg.TOKSK_CD, "").Trim, strNounyu, PI_HinCd.Trim, CInt(PI_TankaFl),
                        If(PI_TankaFl = FKDef.genmTankaFl.parCase, PI_CaseSur, PI_Sur))
                    Case Com01Def.Com01Err.Ok
                        ' A band price is returned as stored, with no rate applied and no
                        ' rounding.
                        PO_Tanka = CDec(ds.Tables(0).Rows(0)("TANKA"))
                        PO_FindMode = FK08GetUriTnk_SorceTable.SurTnk
                        Return 0
                    ' No matching band moves on to the next key and, after the last key, to the
                    ' master price.
                    Case Com01Def.Com01Err.Inv
                    ' Any other database result stops at once with -255 and skips the master
                    ' fallback.
                    Case Else
                        Return -255
                End Select
            Next

            '商品マスタの売価（ケース単価は標準ケース売価）
            Dim strTnk As String
            ' Case prices always use the standard case column, whatever TKA_SYURUI is. For
            ' example, TKA_SYURUI 2 with a tax-excluded piece price reads URI_TNK2_NUKI.
            If PI_TankaFl = FKDef.genmTankaFl.parCase Then
                strTnk = "HURI_CASE_TNK_" & strCol
            ElseIf PI_Arg.TKA_SYURUI >= 1 AndAlso PI_Arg.TKA_SYURUI <= 4 Then
                strTnk = "URI_TNK" & PI_Arg.TKA_SYURUI & "_" & strCol
            Else
                strTnk = "HURI_TNK_" & strCol
            End If
            ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(
                    "SELECT " & strTnk & " AS TANKA, KAKERITU_YOUHI FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1",
                    ds, "", FK01.gstrKaiCd, PI_HinCd.Trim)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' If M52_HIN has no row for the product, the function returns 15.
                    Return 15
                Case Else
                    Return -255
            End Select
            PO_Tanka = CDec(ds.Tables(0).Rows(0)("TANKA"))
            ' The rate is applied only when it is non-zero, the caller asks for it, and the
            ' product's KAKERITU_YOUHI is also Need. For example, 1000 at rate 85 becomes 850,
            ' which is then rounded to PI_TankaKeta decimals.
            If PI_Arg.TKA_KAKE_RATE <> 0 AndAlso PI_KakerituYouhi = FKDef.genmKakerituYouhi.Need AndAlso
               CInt(ds.Tables(0).Rows(0)("KAKERITU_YOUHI")) = FKDef.genmKakerituYouhi.Need Then
                PO_Tanka = Com07.COM07_RoundDecimal(PO_Tanka * PI_Arg.TKA_KAKE_RATE / 100D, PI_TankaKeta,
                                                    CType(PI_Arg.KNG_HSU_FL, Com07.Com07_RoundKbn), False)
            End If
            Return 0

        Catch ex As Exception
            ' Any exception, such as a DBNull price, returns -255 with a price of 0.
            PO_Tanka = 0
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    '********************************************************************************
    '*  機能   : 仕入単価（商品マスタの標準仕入単価。ケース単価は標準ケース仕入単価）を求める
    '*  引数   : PI_TankaKeta 単価の小数桁数
    '********************************************************************************
    Public Function GetSirTnk(ByRef PI_Arg As gtypFK08SirTnkArg, ByVal PI_TankaKeta As Integer, ByVal PI_HinCd As String,
                              ByVal PI_TankaFl As FKDef.genmTankaFl, ByRef PO_Tanka As Decimal,
                              ByVal PI_KakerituYouhi As FKDef.genmKakerituYouhi) As Integer
        ' Created before the Try, so Finally can dispose it on every path.
        Dim ds As New DataSet
        ' Four columns are possible: case or piece price, each tax-excluded or tax-included, for
        ' example HSIR_CASE_TNK_KOMI.
        Dim strCol As String = If(PI_TankaFl = FKDef.genmTankaFl.parCase, "HSIR_CASE_TNK_", "HSIR_TNK_") &
                               If(PI_Arg.ZeiType = FK08ZeiType.Komi, "KOMI", "NUKI")
        PO_Tanka = 0
        Try
            Select Case FK01.gcnnMain.ExecuteAdapter("SELECT " & strCol & " AS TANKA FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1",
                                                     ds, "", FK01.gstrKaiCd, If(PI_HinCd, "").Trim)
                Case Com01Def.Com01Err.Ok
                    ' Unlike the sales price, the purchase price is always rounded to PI_TankaKeta
                    ' decimals using KNG_HSU_FL.
                    PO_Tanka = Com07.COM07_RoundDecimal(CDec(ds.Tables(0).Rows(0)("TANKA")), PI_TankaKeta,
                                                        CType(PI_Arg.KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                    Return 0
                ' If no product row is found, the function returns 15 with PO_Tanka left at 0.
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    Return -255
            End Select
        Catch ex As Exception
            ' Conversion or rounding failures return -255, and PO_Tanka stays 0 because it is
            ' assigned only after rounding succeeds.
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

End Module
