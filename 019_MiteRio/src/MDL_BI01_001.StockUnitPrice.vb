' Fills in derived columns of the inventory work table WBI01_ZAIKO_1, each function sending one or
' two set-based UPDATE statements through gcnnMain.RunSql. Separate functions write the last
' purchase and last sales dates, period totals of SUR, JUR and ZEIOFF, a rounded average unit
' price, the final stock and case prices, and the quantity carried into the period. Every
' statement is limited to TANID = gstrTanmatu, KAISYA_CD = gstrKaiCd and SETL_YMD = the passed
' period key, so those globals must be set and the work rows must already exist. Values pass
' between functions through columns: AvgRuikei writes AVG_RUI_*, AvgTanka reads them to write
' AVG_TANKA and AVG_CASE_TANKA, and ZaikoTanka reads those, so that order must be kept. Each
' function returns 0 on success, or -255 with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Text
Partial Module MDL_BI01_001

    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （期間末最終仕入日セット）
    '　引数：I/ PI_KIKAN_TO => 期間終了日
    '　　　：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_LastSirYmd(ByVal PI_KIKAN_TO As String, ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        ' -255 stays the result on every path that misses the success assignment, both a RunSql
        ' failure and a caught exception.
        intRtn = -255


        Try
            ' Cleared first so that a successful call hands back an empty message, whatever the
            ' caller passed in.
            PO_ErrMsg = ""


            'UPDATE()
            '----------------------------------------
            strSQL.Length = 0
            ' UPDATE ... FROM with a derived table S1: the inner query finds the latest qualifying
            ' purchase slip date per item and warehouse of the work table, and the outer join
            ' writes it back. Work rows with no qualifying purchase find no S1 row and keep their
            ' current LAST_SIR_YMD.
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            strSQL.AppendLine(" LAST_SIR_YMD = S1.MAX_SIR_YMD ")

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            strSQL.AppendLine(" INNER JOIN (")
            strSQL.AppendLine("SELECT")

            strSQL.AppendLine(" WK.HIN_CD,")
            strSQL.AppendLine(" WK.SOUKO_CD,")
            strSQL.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" D31_SIR_HD AS SH ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
            strSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            ' Only lines whose slip class has TANKA_UPD_FL equal to genmTankaUpdFl.Kousin count
            ' toward the last purchase date.
            strSQL.AppendLine(" DN.TANKA_UPD_FL = " & FKDef.genmTankaUpdFl.Kousin & " AND")
            strSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
            strSQL.AppendLine(" DN.KAISYA_CD = SB.KAISYA_CD ")
            ' Purchase lines are matched to work rows on item code only, not warehouse, so after
            ' grouping every warehouse row of the same item receives the same latest date taken
            ' over all warehouses.
            strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            strSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
            ' Embedded text is quoted by doubling single quotes, e.g. O'K becomes 'O''K', so the
            ' value stays one SQL string literal; the same pattern is used for every embedded
            ' value in this module.
            strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK.KAISYA_CD = SB.KAISYA_CD ")

            ' Only slips dated on or before PI_KIKAN_TO count, so a purchase on the period end
            ' itself is included.
            strSQL.AppendLine("WHERE")

            'where条件
            strSQL.AppendLine(" SH.DEN_YMD <= '" & Replace(PI_KIKAN_TO, "'", "''") & "' AND")

            strSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            strSQL.AppendLine("  ")
            ' Grouping by the work table's keys gives one S1 row per item and warehouse, so each
            ' target row is set from exactly one value.
            strSQL.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
            strSQL.AppendLine("  ) AS S1 ON ")
            strSQL.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
            strSQL.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")

            ' This outer filter keeps the update to this terminal, period key and company; S1 is
            ' joined on item and warehouse only, so without it other terminals' rows with the same
            ' keys would be overwritten too.
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' Any result other than Com01Err.Ok is a failure: Exit Try skips the success
            ' assignment and the function returns -255.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました"
                Exit Try
            End If

            '-------------------------------------
            '成功
            intRtn = 0

        Catch oExcept As Exception
            ' The message joins the exception text, a blank line, then the type and name of this
            ' function, read from frame 0 of a stack trace built here, which is the current
            ' method.
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try

        Return intRtn

    End Function

    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （期間末最終売上日セット）
    '　引数：I/ PI_KIKAN_TO => 期間終了日
    '　　　：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_LastUriYmd(ByVal PI_KIKAN_TO As String, ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        intRtn = -255


        Try
            PO_ErrMsg = ""


            'UPDATE()
            '----------------------------------------
            strSQL.Length = 0
            ' Same shape as the purchase-date update but reading sales slips D11/D12, so
            ' LAST_URI_YMD becomes the latest qualifying sales date up to PI_KIKAN_TO; rows
            ' without such a sale keep their old value.
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            strSQL.AppendLine(" LAST_URI_YMD = S1.MAX_URI_YMD ")

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            strSQL.AppendLine(" INNER JOIN (")
            strSQL.AppendLine("SELECT")

            strSQL.AppendLine(" WK.HIN_CD,")
            strSQL.AppendLine(" WK.SOUKO_CD,")
            strSQL.AppendLine(" MAX(UH.DEN_YMD) AS MAX_URI_YMD ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine(" UH.DATA_NO = UB.DATA_NO AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = UB.KAISYA_CD ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            strSQL.AppendLine(" DN.TANKA_UPD_FL = " & FKDef.genmTankaUpdFl.Kousin & " AND")
            strSQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND ")
            strSQL.AppendLine(" DN.KAISYA_CD = UB.KAISYA_CD ")
            strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            strSQL.AppendLine(" WK.HIN_CD = UB.HIN_CD AND ")
            ' Unlike the purchase version, sales lines are matched on warehouse as well, so each
            ' item and warehouse row gets the latest sale from that warehouse only.
            strSQL.AppendLine(" WK.SOUKO_CD = UB.SOUKO_CD AND ")
            strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK.KAISYA_CD = UB.KAISYA_CD ")

            ' As with purchases, a sale dated exactly PI_KIKAN_TO is counted.
            strSQL.AppendLine("WHERE")

            'where条件
            strSQL.AppendLine(" UH.DEN_YMD <= '" & Replace(PI_KIKAN_TO, "'", "''") & "' AND")

            strSQL.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            strSQL.AppendLine("  ")
            strSQL.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
            strSQL.AppendLine("  ) AS S1 ON ")
            strSQL.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
            strSQL.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")

            strSQL.AppendLine("WHERE ")
            ' Limits the written rows to this terminal, period key and company, since S1 is joined
            ' on item and warehouse alone.
            strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
            strSQL.AppendLine(" WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' A failed statement ends the function here with a message naming the last sales date
            ' update.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの最終売上日更新に失敗しました"
                Exit Try
            End If

            '-------------------------------------
            '成功
            intRtn = 0

        Catch oExcept As Exception
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try


        Return intRtn

    End Function

    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （累計セット）
    '　引数：I/ PI_KIKAN_TO => 期間終了日
    '　　　：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_AvgRuikei(ByVal PI_KIKAN_TO As String, ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        intRtn = -255


        Try
            PO_ErrMsg = ""


            'UPDATE()
            '----------------------------------------
            strSQL.Length = 0
            ' Writes the period totals of SUR, JUR and ZEIOFF from R31_SOUKO_HIN into the
            ' AVG_RUI_* columns, which AvgTanka adds to the opening balance.
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

            ' Values are replaced, not added; work rows with no movement in range have no R1 row
            ' and keep whatever AVG_RUI_* values they already had.
            strSQL.AppendLine(" AVG_RUI_SUR = R1.SUM_SUR,")
            strSQL.AppendLine(" AVG_RUI_JUR = R1.SUM_JUR,")
            strSQL.AppendLine(" AVG_RUI_ZEIOFF = R1.SUM_ZEIOFF ")

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            strSQL.AppendLine("  INNER JOIN (")

            strSQL.AppendLine("SELECT")

            strSQL.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
            strSQL.AppendLine(" SUM(SHR.SUR) AS SUM_SUR,")
            strSQL.AppendLine(" SUM(SHR.JUR) AS SUM_JUR,")
            strSQL.AppendLine(" SUM(SHR.ZEIOFF) AS SUM_ZEIOFF ")

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" R31_SOUKO_HIN AS SHR ")

            strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            ' Only work rows whose TANA_HOU is 2 feed R1, so totals are produced just for those
            ' rows.
            strSQL.AppendLine(" WK.TANA_HOU = " & 2 & " AND")
            strSQL.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND ")
            strSQL.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
            strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            strSQL.AppendLine("WHERE")

            ' gunyZAIKO_KJN picks which date places a movement in the period: INOUT_YMD when it
            ' equals genmZaikoKjn.HaitYmd, DEN_YMD otherwise.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                '在庫管理区分：入荷日

                'where条件
                strSQL.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
                ' The range is open at the start and closed at the end: movements on each row's
                ' own ST_KAZN_YMD are left out, those on PI_KIKAN_TO are counted.
                strSQL.AppendLine(" SHR.INOUT_YMD <= '" & Replace(PI_KIKAN_TO, "'", "''") & "' AND")

            Else
                '在庫管理区分：売上日

                'where条件
                strSQL.AppendLine(" SHR.DEN_YMD > WK.ST_KAZN_YMD AND")
                strSQL.AppendLine(" SHR.DEN_YMD <= '" & Replace(PI_KIKAN_TO, "'", "''") & "' AND")

            End If

            strSQL.AppendLine(" SHR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' One R1 row per warehouse and item keeps each target row matched to a single set of
            ' totals.
            strSQL.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
            strSQL.AppendLine("  ) AS R1 ON ")

            strSQL.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND ")
            strSQL.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
            strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' On failure AVG_RUI_* may not be current, and AvgTanka would then average stale
            ' totals.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの累計更新に失敗しました。"
                Exit Try
            End If


            '-------------------------------------
            '成功
            intRtn = 0

        Catch oExcept As Exception
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try

        Return intRtn

    End Function


    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （移動平均用 移動平均単価算出）
    '　引数：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_AvgTanka(ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer
        Dim strSQL_TANKA_UCHI_WK As String
        Dim strSQL_TANKA_SOTO_WK As String

        intRtn = -255


        Try
            PO_ErrMsg = ""

            'UPDATE()
            '----------------------------------------
            strSQL_TANKA_UCHI_WK = "(ST_KAZN_KIN_NUKI + AVG_RUI_ZEIOFF) / (ST_KAZN_JUR + AVG_RUI_JUR)"
            ' Shared SQL text for the unrounded average: opening tax-exclusive amount plus period
            ' ZEIOFF, divided by opening SUR plus period SUR; it is pasted into the CASE several
            ' times.
            strSQL_TANKA_SOTO_WK = "(ST_KAZN_KIN_NUKI + AVG_RUI_ZEIOFF) / (ST_KAZN_SUR + AVG_RUI_SUR)"

            strSQL.Length = 0
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            strSQL.AppendLine(" AVG_TANKA = (")
            ' A zero combined SUR short-circuits to price 0 and avoids a division by zero;
            ' ZaikoTanka later turns a 0 AVG_TANKA into HGEN_TNK_NUKI.
            strSQL.AppendLine("CASE (ST_KAZN_SUR + AVG_RUI_SUR) WHEN 0 THEN 0 ELSE (")
            strSQL.AppendLine("CASE KNG_HSU_FL")

            strSQL.AppendLine(" WHEN " & FKDef.genmKngHsuFl.Up & " THEN")
            ' Rounds away from zero at gKetaTANKA_SYOSU_CALC decimals: the magnitude is scaled,
            ' CEILINGed, scaled back and the sign restored. With 2 decimals, -12.341 gives 1234.1,
            ' then 1235, then 12.35, then -12.35.
            strSQL.AppendLine(" (CEILING(ABS(" & strSQL_TANKA_SOTO_WK & ") * POWER(10, " & gKetaTANKA_SYOSU_CALC & ")) / POWER(10, " & gKetaTANKA_SYOSU_CALC & ") * SIGN(" & strSQL_TANKA_SOTO_WK & "))")
            strSQL.AppendLine(" WHEN " & FKDef.genmKngHsuFl.UpDown & " THEN")
            ' ROUND with a third argument of 0 rounds half away from zero: 12.345 at 2 decimals
            ' becomes 12.35.
            strSQL.AppendLine(" ROUND((" & strSQL_TANKA_SOTO_WK & "), " & gKetaTANKA_SYOSU_CALC & ", 0)")
            strSQL.AppendLine(" ELSE")
            ' Any other KNG_HSU_FL value uses ROUND with a non-zero third argument, which
            ' truncates: 12.349 at 2 decimals becomes 12.34.
            strSQL.AppendLine(" ROUND((" & strSQL_TANKA_SOTO_WK & "), " & gKetaTANKA_SYOSU_CALC & ", 1) ")

            strSQL.AppendLine("END")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("WHERE")
            ' Only TANA_HOU 2 rows get an average price; other rows keep AVG_TANKA unchanged.
            strSQL.AppendLine(" TANA_HOU = " & 2 & " AND")
            strSQL.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' A failure here also skips the case-price step below, since Exit Try leaves the block
            ' before it.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの移動平均単価更新に失敗しました。"
                Exit Try
            End If


            ' The case price is derived only when gunyUSE_IRISU_CASE is not genmKyokaKbn.Nasi;
            ' otherwise AVG_CASE_TANKA is left as it was.
            If gunyUSE_IRISU_CASE <> FKDef.genmKyokaKbn.Nasi Then
                '入数使用ケースの場合

                'UPDATE()
                '----------------------------------------

                strSQL.Length = 0
                strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
                ' Must follow the AVG_TANKA update above because it reads the freshly rounded
                ' value; the product is not rounded again, e.g. 12.35 times HIRI_SUR 24 gives
                ' 296.40.
                strSQL.AppendLine(" AVG_CASE_TANKA = AVG_TANKA * HIRI_SUR ")

                strSQL.AppendLine("WHERE")
                strSQL.AppendLine(" TANA_HOU = " & 2 & " AND")
                ' SETL_YMD uses the @p0 placeholder here, with PI_KET_YMD handed to RunSql as an
                ' extra argument instead of being spliced into the text.
                strSQL.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND SETL_YMD = @p0 AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                If gcnnMain.RunSql(strSQL.ToString(), 0, PI_KET_YMD) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "在庫1次ワークの移動平均ｹｰｽ単価更新に失敗しました。"
                    Exit Try
                End If
            End If


            '成功
            intRtn = 0

        Catch oExcept As Exception
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try


        Return intRtn

    End Function


    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （在庫単価算出）
    '　引数：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_ZaikoTanka(ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        intRtn = -255


        Try
            PO_ErrMsg = ""

            'UPDATE()
            '----------------------------------------

            strSQL.Length = 0
            ' Picks the final unit price TANKA and case price CASE_TANKA for every work row in
            ' scope from columns written earlier, including the AVG_* columns that AvgTanka fills.
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            strSQL.AppendLine(" TANKA = (")
            strSQL.AppendLine("CASE TANA_HOU")
            ' TANA_HOU equal to genmTanaHou.StandardCost takes HGEN_TNK_NUKI directly, with no
            ' fallback check.
            strSQL.AppendLine(" WHEN " & FKDef.genmTanaHou.StandardCost & " THEN HGEN_TNK_NUKI")
            strSQL.AppendLine(" WHEN " & 1 & " THEN (")
            strSQL.AppendLine("CASE LSR_TANKA")
            ' For TANA_HOU 1, a zero LSR_TANKA falls back to HGEN_TNK_NUKI; a NULL LSR_TANKA
            ' matches no WHEN and passes through as NULL.
            strSQL.AppendLine(" WHEN 0 THEN HGEN_TNK_NUKI")
            strSQL.AppendLine(" ELSE LSR_TANKA ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" WHEN " & 2 & " THEN (")
            strSQL.AppendLine("CASE AVG_TANKA")

            ' A zero AVG_TANKA, including the 0 that AvgTanka writes when combined SUR is 0, falls
            ' back to HGEN_TNK_NUKI: AVG_TANKA 0 with HGEN_TNK_NUKI 150 gives TANKA 150.
            strSQL.AppendLine(" WHEN 0 THEN HGEN_TNK_NUKI")

            strSQL.AppendLine(" ELSE AVG_TANKA ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ELSE (")
            ' Any other TANA_HOU value sets the price to 0.
            strSQL.AppendLine("0")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(") ")

            strSQL.AppendLine(",")
            ' CASE_TANKA follows the same TANA_HOU branches with the case-price columns, but each
            ' zero check looks at its own column, so TANKA and CASE_TANKA can fall back
            ' independently.
            strSQL.AppendLine(" CASE_TANKA = (")
            strSQL.AppendLine("CASE TANA_HOU")
            strSQL.AppendLine(" WHEN " & FKDef.genmTanaHou.StandardCost & " THEN HGEN_CASE_TNK_NUKI")
            strSQL.AppendLine(" WHEN " & 1 & " THEN (")
            strSQL.AppendLine("CASE LSR_CASE_TANKA")
            strSQL.AppendLine(" WHEN 0 THEN HGEN_CASE_TNK_NUKI")
            strSQL.AppendLine(" ELSE LSR_CASE_TANKA ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" WHEN " & 2 & " THEN (")
            strSQL.AppendLine("CASE AVG_CASE_TANKA")
            strSQL.AppendLine(" WHEN 0 THEN HGEN_CASE_TNK_NUKI")
            strSQL.AppendLine(" ELSE AVG_CASE_TANKA ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ELSE (")
            strSQL.AppendLine("0")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine("END")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("WHERE")
            ' No TANA_HOU filter: every row of this terminal, period key and company is rewritten.
            strSQL.AppendLine(" TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' If this fails, TANKA and CASE_TANKA keep their previous values and the function
            ' returns -255.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（在庫単価算出）"
                Exit Try
            End If

            '成功
            intRtn = 0

        Catch oExcept As Exception
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try


        Return intRtn

    End Function


    '********************************************************************************
    '　機能：在庫1次ワーク作成処理 （前残数量加算）
    '　引数：I/ PI_KIKAN_FROM => 期間開始日
    '　　　：I/ PI_KET_YMD => 決算期首年月日
    '　　　：O/ PO_ErrMsg => エラーメッセージ
    '　戻値：0=成功、0以外=失敗
    '　備考：
    '********************************************************************************
    Private Function chkZai_FncMakeWk1_ZenZanSur(ByVal PI_KIKAN_FROM As String, ByVal PI_KET_YMD As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim intRtn As Integer

        intRtn = -255


        Try
            PO_ErrMsg = ""


            'UPDATE()
            '----------------------------------------

            strSQL.Length = 0
            ' Adds movements dated after each row's ST_KAZN_YMD and before PI_KIKAN_FROM onto
            ' ZEN_ZAN_SUR, giving the quantity carried into the period. It adds rather than
            ' replaces, so running it twice on the same rows counts those movements twice.
            strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            ' gunyTANA_SUR_KBN decides which quantity is carried: JUR when it equals
            ' genmTanaSurKbn.Jur, SUR otherwise. E.g. ZEN_ZAN_SUR 100 with a SUR total of 30
            ' becomes 130.
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                strSQL.AppendLine(" ZEN_ZAN_SUR = ZEN_ZAN_SUR + R1.SUM_JUR ")
            Else
                strSQL.AppendLine(" ZEN_ZAN_SUR = ZEN_ZAN_SUR + R1.SUM_SUR ")
            End If

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            strSQL.AppendLine(" INNER JOIN (")
            strSQL.AppendLine("SELECT")

            strSQL.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
            strSQL.AppendLine(" SUM(SHR.SUR) AS SUM_SUR,")
            strSQL.AppendLine(" SUM(SHR.JUR) AS SUM_JUR ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" R31_SOUKO_HIN AS SHR ")

            ' Unlike the average totals there is no TANA_HOU filter, so every work row in scope
            ' that has movements gets the addition.
            strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            strSQL.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
            strSQL.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
            strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            strSQL.AppendLine("WHERE")

            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                '在庫管理区分：入荷日

                'where条件
                strSQL.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
                ' The end bound is strict: movements dated PI_KIKAN_FROM belong to the period
                ' itself, not to the carried quantity.
                strSQL.AppendLine(" SHR.INOUT_YMD < '" & Replace(PI_KIKAN_FROM, "'", "''") & "' AND")

            Else
                '在庫管理区分：売上日

                'where条件
                strSQL.AppendLine(" SHR.DEN_YMD > WK.ST_KAZN_YMD AND")
                strSQL.AppendLine(" SHR.DEN_YMD < '" & Replace(PI_KIKAN_FROM, "'", "''") & "' AND")

            End If

            strSQL.AppendLine(" SHR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' One R1 row per warehouse and item, so each work row receives a single sum and is
            ' added to once per statement.
            strSQL.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
            strSQL.AppendLine("  ) AS R1 ON ")

            strSQL.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
            strSQL.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
            strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")


            ' A failure leaves ZEN_ZAN_SUR without the carried movements and returns -255.
            If gcnnMain.RunSql(strSQL.ToString(), 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（期間FROMまでの発生数量加算）"
                Exit Try
            End If


            '成功
            intRtn = 0

        Catch oExcept As Exception
            PO_ErrMsg = oExcept.Message _
                 & ControlChars.CrLf & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                 & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
        End Try


        Return intRtn

    End Function

End Module
