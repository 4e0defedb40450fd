' Builds and refines the stock work table WBI01_ZAIKO_1 for one terminal, settlement date and
' company, using the globals gstrTanmatu, gstrKaiCd, gstrInpMan and the connection gcnnMain.
' chkZai_FncMakeWk1_All inserts one row per warehouse and stocked item. The four update steps then
' fill in, for items valued by last purchase (TANA_HOU = 1), the last purchase date, then the slip
' number, then the line number, then the unit price. They must run in that order, because each one
' reads the columns the step before it wrote. Each step has a quantity pass and, unless
' gunyUSE_IRISU_CASE is Nasi, a case pass. Each function returns 0 on success, or -255 with a
' message in PO_ErrMsg.
Partial Module MDL_BI01_001

    ''' <summary>
    '''  在庫1次ワーク作成       (登録処理　在庫1次ワーク)
    ''' </summary>
    ''' <param name="PI_KET_YMD">       (INP) 日付              YYYYMMDD </param>
    ''' <param name="PO_ErrMsg">       (OUT) エラーメッセージ 　</param>
    ''' <returns> 0=正常   0以外=異常    </returns>
    Private Function chkZai_FncMakeWk1_All(ByVal PI_KET_YMD As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err

        '----- SQL編集用 -----
        Dim strSQL As New System.Text.StringBuilder

        '----- 変数定義 -----
        Dim fncRtn As Integer               ' 関数戻り値

        '----- 初期処理 -----
        fncRtn = -255


        '----- メイン処理 -----
        Try

            ' Cleared first so that a successful call hands back an empty message.
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The INSERT column list and the SELECT list below are matched by position, not by
            ' name, so any column added or moved here must be added or moved at the same place in
            ' the SELECT.
            strSQL.AppendLine("INSERT INTO WBI01_ZAIKO_1")
            strSQL.AppendLine(" (")
            strSQL.AppendLine("TANID, ")
            strSQL.AppendLine("SETL_YMD, ")
            strSQL.AppendLine("KAISYA_CD, ")
            strSQL.AppendLine("SOUKO_CD, ")
            strSQL.AppendLine("HIN_CD, ")
            strSQL.AppendLine("SETL_YMD_99, ")
            strSQL.AppendLine("SOUKO_RM, ")
            strSQL.AppendLine("HIN_NM, ")
            strSQL.AppendLine("HIN_CD_HIHYOJI, ")
            strSQL.AppendLine("HIN_KM, ")


            ' Emits the category columns as interleaved pairs: HIN_BNR_CD1, HIN_BNR_NM1,
            ' HIN_BNR_CD2, and so on up to 6. The SELECT loop further down emits its values in the
            ' same interleaved order.
            For intCnt As Integer = 1 To 6
                strSQL.AppendLine("HIN_BNR_CD" & intCnt & ", ")     ' 品番区分コード1-6
                strSQL.AppendLine("HIN_BNR_NM" & intCnt & ", ")     ' 品番区分名1-6
            Next

            strSQL.AppendLine("HIN_SIYO_KBN, ")
            strSQL.AppendLine("TANA_HOU_NM, ")

            strSQL.AppendLine("ZEN_ZAN_SUR, ")
            strSQL.AppendLine("SAITEI_ZAI, ")
            strSQL.AppendLine("SAIDAI_ZAI, ")
            strSQL.AppendLine("ST_KAZN_YMD, ")
            strSQL.AppendLine("ST_KAZN_SUR, ")
            strSQL.AppendLine("ST_KAZN_JUR, ")
            strSQL.AppendLine("ST_KAZN_KIN_NUKI, ")
            strSQL.AppendLine("TANA_HOU, ")
            strSQL.AppendLine("KNG_HSU_FL, ")
            strSQL.AppendLine("HGEN_TNK_NUKI, ")
            strSQL.AppendLine("HGEN_CASE_TNK_NUKI, ")
            strSQL.AppendLine("HIRI_SUR, ")
            strSQL.AppendLine("INPMAN")
            strSQL.AppendLine(") ")

            strSQL.AppendLine("SELECT")
            ' Every inserted row is stamped with the terminal ID, the settlement date and the
            ' company code. Every later update scopes its rows by these three values. Single
            ' quotes are doubled so that a value containing an apostrophe stays inside its SQL
            ' literal.
            strSQL.AppendLine(" '" & Replace(gstrTanmatu, "'", "''") & "' AS TANID,")
            strSQL.AppendLine(" '" & Replace(PI_KET_YMD, "'", "''") & "' AS SETL_YMD,")
            strSQL.AppendLine(" '" & Replace(gstrKaiCd, "'", "''") & "' AS KAISYA_CD,")
            strSQL.AppendLine(" SHM.SOUKO_CD,")
            strSQL.AppendLine(" SHM.HIN_CD,")
            strSQL.AppendLine(" '" & Replace(Com06_DDto99(PI_KET_YMD), "'", "''") & "' AS SETL_YMD_99,")
            strSQL.AppendLine(" SK.SOUKO_RM, ")
            strSQL.AppendLine(" HN.HIN_NM,")
            ' HIN_CD is selected a second time. By position it fills HIN_CD_HIHYOJI.
            strSQL.AppendLine(" SHM.HIN_CD,")
            ' A NULL from the item master becomes a single space, so the work row never holds NULL
            ' in these text columns.
            strSQL.AppendLine(" IsNull(HN.HIN_KM, ' '),")


            For intCnt As Integer = 1 To 6
                strSQL.AppendLine(" IsNull(HN.HIN_BNR_CD" & intCnt & ", ' '),")
                ' Comes from the left-joined HNB alias of the same number. An item whose category
                ' code has no M51_HIN_BNR row is still inserted, with its name set to ' '.
                strSQL.AppendLine(" IsNull(HNB" & intCnt & ".HIN_BNR_NM, ' '),")
            Next

            strSQL.AppendLine(" HN.SIYO_KBN, ")
            ' Turns the valuation-method code into a display label. Code 1 gets the last-purchase
            ' label, and that is the value the later update steps filter on. Any code not listed
            ' gets the なし label.
            strSQL.AppendLine(" (CASE HN.TANA_HOU WHEN 0 THEN '標準原価' WHEN 1 THEN '最終仕入' WHEN 2 THEN '移動平均' WHEN 12 THEN '倉庫移動平均' ELSE 'なし' END) AS TANA_HOU_NM,")

            ' ZEN_ZAN_SUR takes the weight balance when balances are kept by weight, and the
            ' quantity balance otherwise. Both raw balances are still copied into ST_KAZN_SUR and
            ' ST_KAZN_JUR below.
            If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                ' 残高数量単位区分「重量」の時
                strSQL.AppendLine(" SHM.ST_KAZN_JUR, ")
            Else
                strSQL.AppendLine(" SHM.ST_KAZN_SUR, ")
            End If

            strSQL.AppendLine(" SHM.SAITEI_ZAI,")
            strSQL.AppendLine(" SHM.SAIDAI_ZAI,")
            strSQL.AppendLine(" SHM.ST_KAZN_YMD,")
            strSQL.AppendLine(" SHM.ST_KAZN_SUR,")
            strSQL.AppendLine(" SHM.ST_KAZN_JUR,")
            strSQL.AppendLine(" SHM.ST_KAZN_KIN_NUKI, ")


            ' The raw TANA_HOU code is copied so that the update steps can select rows with
            ' TANA_HOU = 1.
            strSQL.AppendLine(" HN.TANA_HOU,")
            strSQL.AppendLine(" HN.KNG_HSU_FL,")
            strSQL.AppendLine(" HN.HGEN_TNK_NUKI,")
            strSQL.AppendLine(" HN.HGEN_CASE_TNK_NUKI,")

            ' 肩代わり数量　⇒　M52_HIN．HIRI_SUR()
            strSQL.AppendLine(" HN.HIRI_SUR,")

            strSQL.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN ")

            strSQL.AppendLine("FROM")
            ' Both joins are inner joins. A warehouse-item row with no warehouse master row, or no
            ' item master row, for the same company is left out of the work table.
            strSQL.AppendLine(" M53_SOUKO_HIN AS SHM ")
            strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SK ON " & _
                              " SK.SOUKO_CD = SHM.SOUKO_CD AND " & _
                              "SK.KAISYA_CD = SHM.KAISYA_CD ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                              "HN.HIN_CD = SHM.HIN_CD AND " & _
                              "HN.KAISYA_CD = SHM.KAISYA_CD ")
            ' Adds six left joins to M51_HIN_BNR, one alias per category number. For example,
            ' alias HNB3 matches HIN_BNR_KBN '3' against HN.HIN_BNR_CD3.
            For intCnt As Integer = 1 To 6
                ' 品番区分名の取得
                Dim strLeftAliasName As String
                strLeftAliasName = "HNB" & intCnt
                strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS " & strLeftAliasName & " ON " & _
                                  strLeftAliasName & ".HIN_BNR_KBN = '" & intCnt & "' AND " & _
                                  strLeftAliasName & ".HIN_BNR_CD = HN.HIN_BNR_CD" & intCnt & " AND " & _
                                  strLeftAliasName & ".KAISYA_CD = HN.KAISYA_CD ")
            Next

            strSQL.AppendLine("WHERE ")

            ' Only items whose ZAIKO_YOUHI flag is 1, in the current company, are copied.
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & 1 & " AND")
            strSQL.AppendLine(" SHM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' Any result other than Ok sets the message and leaves fncRtn at -255.
            iRtn = gcnnMain.RunSql(strSQL.ToString(), 0)
            If iRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。(残高データ)"
                Exit Try
            End If

            fncRtn = 0
            Exit Try

        Catch ex As Exception

            ' A StackTrace built inside this catch block has this function at frame 0. The message
            ' therefore ends with this module's type name and this function's name.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally

        End Try

        Return fncRtn

    End Function
    ''' <summary>
    '''  在庫1次ワーク更新       (処理内容　4.前処理   1.＝「在庫１次ワーク更新」で最終仕入日の更新)
    ''' (更新処理　在庫1次ワーク　【最終仕入日】)
    ''' </summary>
    ''' <param name="PI_KIKAN_TO">     (INP) 抽出対象期間終了日　YYYYMMDD </param>
    ''' <param name="PI_KET_YMD">       (INP) 日付              YYYYMMDD </param>
    ''' <param name="PO_ErrMsg">       (OUT) エラーメッセージ 　</param>
    ''' <returns> 0=正常   0以外=異常    </returns>
    Private Function chkZai_FncMakeWk1_LsrSirYmd(ByVal PI_KIKAN_TO As String, _
                                     ByVal PI_KET_YMD As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err

        '----- SQL編集用 -----
        Dim strSQL As New System.Text.StringBuilder

        '----- 変数定義 -----
        Dim fncRtn As Integer               ' 関数戻り値

        '----- 初期処理 -----
        fncRtn = -255


        '----- メイン処理 -----
        Try

            ' Fills the last purchase date per item. It takes the latest DEN_YMD on or before
            ' PI_KIKAN_TO among purchase lines whose slip kind updates prices. Pass 0 uses
            ' quantity lines and writes LSR_SIR_YMD; pass 1 uses case lines and writes
            ' LSR_SIR_YMD_CASE.
            PO_ErrMsg = ""

            '「最終仕入日の更新」（数量・ケース）
            For intCnt As Integer = 0 To 1

                ' When cases are not used, the loop stops after the quantity pass, and the case
                ' columns are left as they were.
                If intCnt = 1 And gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    ' ケース不使用の時、抜ける
                    Exit For
                End If

                ' One builder is reused for both passes, so it is emptied before each statement is
                ' built.
                strSQL.Length = 0

                strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

                If intCnt = 0 Then
                    strSQL.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
                Else
                    strSQL.AppendLine(" LSR_SIR_YMD_CASE = S1.MAX_SIR_YMD ")
                End If

                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
                strSQL.AppendLine(" INNER JOIN (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" WK.HIN_CD,")
                ' Pass 0 takes the highest slip date among quantity lines, and pass 1 among case
                ' lines. The date is stored as a YYYYMMDD string, so its string order is also its
                ' date order.
                strSQL.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" D31_SIR_HD AS SH ")
                strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")

                If intCnt = 0 Then
                    ' TANKA_FL decides which body lines count: parSur lines for the quantity pass,
                    ' parCase lines for the case pass.
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parSur) & " AND")
                Else
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parCase) & " AND")
                End If

                strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
                strSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                ' Only body lines whose slip kind (DENKU_CD) has TANKA_UPD_FL = Kousin count as
                ' purchases.
                strSQL.AppendLine(" DN.TANKA_UPD_FL = " & CInt(FKDef.genmTankaUpdFl.Kousin) & " AND")
                strSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
                strSQL.AppendLine(" DN.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
                ' Restricts the search to items valued by last purchase, and to work rows from
                ' this terminal and settlement date.
                strSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND")
                strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                strSQL.AppendLine(" WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
                strSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
                ' A purchase counts only if it went into a warehouse that has a work row for the
                ' item.
                strSQL.AppendLine(" WK.SOUKO_CD = SB.SOUKO_CD AND  ")
                strSQL.AppendLine(" WK.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine("WHERE")

                ' The period end is inclusive. A slip dated exactly PI_KIKAN_TO is included.
                strSQL.AppendLine(" SH.DEN_YMD <= '" & Replace(PI_KIKAN_TO, "'", "''") & "' AND")
                strSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                strSQL.AppendLine("  ")

                ' Grouped by item only, so every warehouse row of an item gets the same date. For
                ' example, if an item has a slip on day 10 in warehouse 01 and one on day 25 in
                ' warehouse 02, both of its rows get day 25.
                strSQL.AppendLine("GROUP BY WK.HIN_CD ")

                strSQL.AppendLine("  ) AS S1 ON ")
                ' This is an inner join, so work rows with no qualifying purchase are not updated
                ' by this statement.
                strSQL.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")

                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


                iRtn = gcnnMain.RunSql(strSQL.ToString(), 0)
                ' If the case pass fails here, the quantity pass has already run, and this
                ' function does not undo it. It returns -255 with the case message.
                If iRtn <> Com01Def.Com01Err.Ok Then
                    If intCnt = 0 Then
                        PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました。（数量）"
                    Else
                        PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました。（ｹｰｽ）"
                    End If
                    Exit Try

                End If

            Next

            fncRtn = 0
            Exit Try

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally

        End Try

        Return fncRtn

    End Function

    ''' <summary>
    '''  在庫1次ワーク更新       (処理内容 4.前処理    2.再度、同様に「最終仕入ﾃﾞｰﾀNo更新」で最終仕入ﾃﾞｰﾀNoの更新)
    '''                         (更新処理　在庫1次ワーク　【最終仕入ﾃﾞｰﾀNo】)
    ''' </summary>
    ''' <param name="PI_KET_YMD">       (INP) 日付              YYYYMMDD </param>
    ''' <param name="PO_ErrMsg">       (OUT) エラーメッセージ 　</param>
    ''' <returns> 0=正常   0以外=異常    </returns>
    Private Function chkZai_FncMakeWk1_LsrDataNo(ByVal PI_KET_YMD As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err

        '----- SQL編集用 -----
        Dim strSQL As New System.Text.StringBuilder

        '----- 変数定義 -----
        Dim fncRtn As Integer               ' 関数戻り値

        '----- 初期処理 -----
        fncRtn = -255


        '----- メイン処理 -----
        Try

            ' Uses the dates written by chkZai_FncMakeWk1_LsrSirYmd to choose one slip per item.
            ' Among the qualifying slips on the last purchase date, it keeps those with the latest
            ' CHG_YMD, then takes the highest DATA_NO. The result goes to LSR_DATA_NO, or to
            ' LSR_DATA_NO_CASE in the case pass.
            PO_ErrMsg = ""


            '「最終仕入ﾃﾞｰﾀNoの更新」（数量・ケース）
            For intCnt As Integer = 0 To 1

                If intCnt = 1 And gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    ' ケース不使用の時、抜ける
                    Exit For
                End If

                strSQL.Length = 0

                strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

                If intCnt = 0 Then
                    strSQL.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
                Else
                    strSQL.AppendLine(" LSR_DATA_NO_CASE = S1.MAX_DATA_NO ")
                End If

                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
                strSQL.AppendLine(" INNER JOIN (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" S2.HIN_CD,")
                ' For example, suppose slips 105, 108 and 110 all fall on the last date, and 108
                ' and 110 share the latest change date. Then S1 yields 110.
                strSQL.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" D31_SIR_HD AS SH ")
                strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")

                If intCnt = 0 Then
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parSur) & " AND")
                Else
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parCase) & " AND")
                End If

                strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")

                ' S2 finds, per item, the last purchase date and the latest change date among that
                ' day's qualifying slips. Because of the WHERE below, MAX_SIR_YMD always equals
                ' the date already stored in the work row.
                strSQL.AppendLine(" INNER JOIN (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" WK.HIN_CD,")
                strSQL.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD,")
                strSQL.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" D31_SIR_HD AS SH ")
                strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")

                If intCnt = 0 Then
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parSur) & " AND")
                Else
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parCase) & " AND")
                End If


                strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                strSQL.AppendLine(" DN.TANKA_UPD_FL = " & CInt(FKDef.genmTankaUpdFl.Kousin) & " AND")
                strSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
                strSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND")

                If intCnt = 0 Then
                    ' Only work rows whose last purchase date is not blank take part. Items with
                    ' no qualifying purchase therefore keep their current slip number.
                    strSQL.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
                Else
                    strSQL.AppendLine(" RTRIM(WK.LSR_SIR_YMD_CASE) <> '' AND")
                End If

                strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                strSQL.AppendLine(" WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
                ' Unlike the date step, no warehouse is matched here. Any warehouse's slip for the
                ' item on that date can be chosen.
                strSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine("WHERE")

                If intCnt = 0 Then
                    strSQL.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
                Else
                    strSQL.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD_CASE AND ")
                End If

                strSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
                strSQL.AppendLine("  ")

                strSQL.AppendLine("GROUP BY WK.HIN_CD ")

                strSQL.AppendLine("  ) AS S2 ON ")
                ' Joining back on both the date and the change date keeps only the slips that
                ' carry the latest change date for that day.
                strSQL.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
                strSQL.AppendLine(" S2.MAX_SIR_YMD = SH.DEN_YMD AND ")
                strSQL.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD ")

                strSQL.AppendLine("WHERE ")
                ' The outer query has no join to C06_DENKU. This subquery applies the same Kousin
                ' slip-kind filter to the lines it counts.
                strSQL.AppendLine(" SB.DENKU_CD IN (SELECT DN.DENKU_CD FROM C06_DENKU AS DN WHERE DN.TANKA_UPD_FL = " & CInt(FKDef.genmTankaUpdFl.Kousin) & " AND DN.KAISYA_CD = SB.KAISYA_CD) AND ")
                strSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                strSQL.AppendLine("GROUP BY S2.HIN_CD ")

                strSQL.AppendLine("  ) AS S1 ON ")
                ' This is an inner join, so items without a chosen slip are not updated.
                strSQL.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")

                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                iRtn = gcnnMain.RunSql(strSQL.ToString(), 0)
                If iRtn <> Com01Def.Com01Err.Ok Then
                    If intCnt = 0 Then
                        PO_ErrMsg = "在庫1次ワークの最終仕入ﾃﾞｰﾀNo更新に失敗しました。（数量）"
                    Else
                        PO_ErrMsg = "在庫1次ワークの最終仕入ﾃﾞｰﾀNo更新に失敗しました。（ｹｰｽ）"
                    End If
                    Exit Try

                End If

            Next

            fncRtn = 0
            Exit Try

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally

        End Try

        Return fncRtn

    End Function

    ''' <summary>
    '''  在庫1次ワーク更新       (処理内容　4.前処理    3.再度、同様に「最終仕入行No更新」で最終仕入行Noの更新)
    '''                         (更新処理　在庫1次ワーク　【最終仕入行No】)
    ''' </summary>
    ''' <param name="PI_KET_YMD">       (INP) 日付              YYYYMMDD </param>
    ''' <param name="PO_ErrMsg">       (OUT) エラーメッセージ 　</param>
    ''' <returns> 0=正常   0以外=異常    </returns>
    Private Function chkZai_FncMakeWk1_LsrLineNo(ByVal PI_KET_YMD As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err

        '----- SQL編集用 -----
        Dim strSQL As New System.Text.StringBuilder

        '----- 変数定義 -----
        Dim fncRtn As Integer               ' 関数戻り値

        '----- 初期処理 -----
        fncRtn = -255


        '----- メイン処理 -----
        Try

            PO_ErrMsg = ""


            '「最終仕入行No更新」（数量・ケース）
            For intCnt As Integer = 0 To 1

                If intCnt = 1 And gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    ' ケース不使用の時、抜ける
                    Exit For
                End If

                strSQL.Length = 0

                strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

                If intCnt = 0 Then
                    strSQL.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
                Else
                    strSQL.AppendLine(" LSR_LINE_NO_CASE = S1.MAX_LINE_NO ")
                End If

                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
                strSQL.AppendLine(" INNER JOIN (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" WK.HIN_CD,")
                strSQL.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" D31_SIR_HD AS SH ")
                strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")

                If intCnt = 0 Then
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parSur) & " AND")
                Else
                    strSQL.AppendLine(" SB.TANKA_FL = " & CInt(FKDef.genmTankaFl.parCase) & " AND")
                End If

                strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                strSQL.AppendLine(" DN.TANKA_UPD_FL = " & CInt(FKDef.genmTankaUpdFl.Kousin) & " AND")
                strSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
                strSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND")

                If intCnt = 0 Then
                    ' Only rows whose stored slip number is nonzero take part, and only body lines
                    ' from that exact slip are read.
                    strSQL.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
                    strSQL.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
                Else
                    strSQL.AppendLine(" RTRIM(WK.LSR_DATA_NO_CASE) <> 0 AND")
                    strSQL.AppendLine(" WK.LSR_DATA_NO_CASE = SB.DATA_NO AND")
                End If

                strSQL.AppendLine(" WK.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                strSQL.AppendLine(" WK.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND ")
                strSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine("WHERE")
                ' No date or warehouse filter is needed here, because the slip is already fixed by
                ' its DATA_NO.
                strSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine("GROUP BY WK.HIN_CD ")

                strSQL.AppendLine("  ) AS S1 ON ")
                strSQL.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")


                strSQL.AppendLine("WHERE ")
                ' Rows of this run that get no line number keep their current LSR_LINE_NO or
                ' LSR_LINE_NO_CASE.
                strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                iRtn = gcnnMain.RunSql(strSQL.ToString(), 0)
                If iRtn <> Com01Def.Com01Err.Ok Then
                    If intCnt = 0 Then
                        PO_ErrMsg = "在庫1次ワークの最終仕入行No更新に失敗しました。（数量）"
                    Else
                        PO_ErrMsg = "在庫1次ワークの最終仕入行No更新に失敗しました。（ｹｰｽ）"
                    End If
                    Exit Try

                End If

            Next

            fncRtn = 0
            Exit Try

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally

        End Try

        Return fncRtn

    End Function

    ''' <summary>
    '''  在庫1次ワーク更新       (処理内容　4.前処理    4.再度、同様に「最終仕入単価更新」で最終仕入単価の更新)
    '''                         (更新処理　在庫1次ワーク　【最終仕入単価】)
    ''' </summary>
    ''' <param name="PI_KET_YMD">       (INP) 日付              YYYYMMDD </param>
    ''' <param name="PO_ErrMsg">       (OUT) エラーメッセージ 　</param>
    ''' <returns> 0=正常   0以外=異常    </returns>
    Private Function chkZai_FncMakeWk1_LsrTanka(ByVal PI_KET_YMD As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err

        '----- SQL編集用 -----
        Dim strSQL As New System.Text.StringBuilder

        '----- 変数定義 -----
        Dim fncRtn As Integer               ' 関数戻り値

        '----- 初期処理 -----
        fncRtn = -255


        '----- メイン処理 -----
        Try

            ' The last step of the chain. It reads the unit price from the exact body line
            ' recorded by the slip-number step and the line-number step. Pass 0 writes LSR_TANKA
            ' from the quantity line, and pass 1 writes LSR_CASE_TANKA from the case line.
            PO_ErrMsg = ""


            '「最終仕入単価更新」（数量・ケース）
            For intCnt As Integer = 0 To 1

                If intCnt = 1 And gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
                    ' ケース不使用の時、抜ける
                    Exit For
                End If

                strSQL.Length = 0

                strSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

                If intCnt = 0 Then
                    strSQL.AppendLine(" LSR_TANKA = ")
                Else
                    strSQL.AppendLine(" LSR_CASE_TANKA = ")
                End If

                ' Slips with TAX_PROC_FL = DenUti take TANKA_ZEIOFF, and all others take TANKA.
                strSQL.AppendLine(" CASE SH.TAX_PROC_FL  ")
                ' DenUti is compared as its integer value against the header's TAX_PROC_FL.
                strSQL.AppendLine(" WHEN " & CInt(FKDef.genmTaxProcFl.DenUti) & " THEN  ")
                strSQL.AppendLine(" SB.TANKA_ZEIOFF  ")
                strSQL.AppendLine(" ELSE ")
                strSQL.AppendLine(" SB.TANKA  ")
                strSQL.AppendLine(" END ")


                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")

                strSQL.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")

                If intCnt = 0 Then
                    ' The line is found by company, slip number and line number. A row whose
                    ' stored numbers match no body line is not updated.
                    strSQL.AppendLine(" SB.LINE_NO = WK1.LSR_LINE_NO AND ")
                    strSQL.AppendLine(" SB.DATA_NO = WK1.LSR_DATA_NO AND ")
                    strSQL.AppendLine(" SB.KAISYA_CD = WK1.KAISYA_CD ")
                Else
                    strSQL.AppendLine(" SB.LINE_NO = WK1.LSR_LINE_NO_CASE AND ")
                    strSQL.AppendLine(" SB.DATA_NO = WK1.LSR_DATA_NO_CASE AND ")
                    strSQL.AppendLine(" SB.KAISYA_CD = WK1.KAISYA_CD ")
                End If

                strSQL.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
                strSQL.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
                strSQL.AppendLine("  SH.KAISYA_CD = SB.KAISYA_CD ")

                strSQL.AppendLine("WHERE")

                ' Only rows valued by last purchase get a price, matching the filter used by the
                ' earlier steps.
                strSQL.AppendLine(" WK1.TANA_HOU = " & 1 & " AND")

                strSQL.AppendLine(" WK1.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND WK1.SETL_YMD = '" & Replace(PI_KET_YMD, "'", "''") & "' AND WK1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


                ' As in the other steps, a failure in the case pass leaves the quantity prices
                ' already written, and the function returns -255.
                iRtn = gcnnMain.RunSql(strSQL.ToString(), 0)
                If iRtn <> Com01Def.Com01Err.Ok Then
                    If intCnt = 0 Then
                        PO_ErrMsg = "在庫1次ワークの最終仕入単価更新に失敗しました。（数量）"
                    Else
                        PO_ErrMsg = "在庫1次ワークの最終仕入単価更新に失敗しました。（ｹｰｽ）"
                    End If
                    Exit Try

                End If

            Next

            fncRtn = 0
            Exit Try

        Catch ex As Exception

            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString() + vbCrLf + objStackFrame.GetMethod().Name

        Finally

        End Try

        Return fncRtn


    End Function

End Module
