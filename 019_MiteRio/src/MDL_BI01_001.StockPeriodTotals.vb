' Fills quantity and amount columns of the WBI01_ZAIKO_1 work table for one TANID, settlement
' start date and company code by running generated UPDATE statements through gcnnMain.RunSql.
' chkZai_FncMakeWk1_KonSur takes one movement kind per call and sets SIR_SUR, URI_SUR, NYU_SUR or
' SYU_SUR from summed R31_SOUKO_HIN rows. chkZai_FncMakeWk1_KonZan combines those columns into the
' closing balance and its amounts, so it needs the KonSur results in place first.
' chkZai_FncMakeWk1_UriZeioff loads sales quantity and tax-excluded amounts from the D11/D12 sales
' tables. Each function returns -255 with a message on failure and 0 on success, and every literal
' value passes through chkZai_SqlStr.
Partial Module MDL_BI01_001

    ''' <summary>
    ''' 在庫1次ワーク作成 [今回発生数量]
    ''' </summary>
    ''' <param name="PI_KIKAN_FROM">対象期間（From）</param>
    ''' <param name="PI_KIKAN_TO"> 対象期間（To）</param>
    ''' <param name="PI_KET_YMD">  決算開始日</param>
    ''' <param name="PI_Kbn">      処理区分</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function chkZai_FncMakeWk1_KonSur( _
        ByVal PI_KIKAN_FROM As String, _
        ByVal PI_KIKAN_TO As String, _
        ByVal PI_KET_YMD As String, _
        ByVal PI_Kbn As String, _
        ByRef PO_ErrMsg As String) As Integer

        '----------------------------------------------------------------------------
        'メソッド名   ：在庫1次ワーク作成 [今回発生数量]
        '機能名       ：METHOD Php$FncMakeWk_KonSur(TxtKIKAN_FROM, TxtKIKAN_TO, strZENKURIDATE)
        '説明         ：在庫1次ワークに今回発生数量を更新する
        '関連関数     ：None
        '引数         ：Byrefで受けたHidden項目がある場合、そのHidden項目名
        '             ：その他　i=Δ - 入力パラメタ、 Ω= - 出力パラメタ､s= - 入出力パラメタ
        'PI_KIKAN_FROM：sΔ - 対象期間（From）
        'PI_KIKAN_TO  ：sΔ - 対象期間（To）
        'PI_KET_YMD   ：sΔ - 決算開始日
        'PO_ErrMsg    ：sΩ - エラーメッセージ
        '返り値       ：0 - 正常、 0以外 - エラーあり
        '----------------------------------------------------------------------------

        Dim cysSQL As New System.Text.StringBuilder

        Dim retCode As Com01Def.Com01Err

        ' -255 stays the result on every path that does not reach the final assignment of 0,
        ' including a failed RunSql and a caught exception.
        chkZai_FncMakeWk1_KonSur = -255

        Try
            PO_ErrMsg = ""

            '在庫1次ワークに今回発生数量を更新する

            '更新SQL生成 - START
            cysSQL.Length = 0
            ' The UPDATE … SET … FROM … INNER JOIN form reaches the target through alias WK1, so
            ' only work rows with a match in the summed subquery R1 change; a product with no
            ' movement in the period keeps whatever the column held before.
            cysSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")

            ' PI_Kbn must be one of the six values below, or the SET clause gets no column.
            ' PRD_SEIHIN and NYUUKO both go to NYU_SUR, and PRD_BUZAI and SYUKKO both go to
            ' SYU_SUR: the later call (NYUUKO, SYUKKO) adds to what the earlier one set.
            Select Case PI_Kbn
                Case "SIR"
                    ' gunyTANA_SUR_KBN chooses between the JUR sum and the SUR sum; R1 computes
                    ' both, so only this choice varies.
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        cysSQL.AppendLine(" SIR_SUR = R1.SUM_JUR ")
                    Else
                        cysSQL.AppendLine(" SIR_SUR = R1.SUM_SUR ")
                    End If

                Case "URI"
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        ' Sales are stored with the sign flipped: if the sales rows sum to -30,
                        ' URI_SUR becomes 30, and the balance formula in chkZai_FncMakeWk1_KonZan
                        ' subtracts it, giving a net of -30.
                        cysSQL.AppendLine(" URI_SUR = (R1.SUM_JUR * -1)")
                    Else
                        cysSQL.AppendLine(" URI_SUR = (R1.SUM_SUR * -1)")
                    End If

                Case "PRD_SEIHIN"
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        cysSQL.AppendLine(" NYU_SUR = R1.SUM_JUR ")
                    Else
                        cysSQL.AppendLine(" NYU_SUR = R1.SUM_SUR ")
                    End If

                Case "PRD_BUZAI"
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        cysSQL.AppendLine(" SYU_SUR = (R1.SUM_JUR * -1) ")
                    Else
                        cysSQL.AppendLine(" SYU_SUR = (R1.SUM_SUR * -1) ")
                    End If

                Case "NYUUKO"
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        ' Nothing resets NYU_SUR here, so running this kind twice for the same
                        ' period counts the movement twice.
                        cysSQL.AppendLine(" NYU_SUR = NYU_SUR + R1.SUM_JUR ")
                    Else
                        cysSQL.AppendLine(" NYU_SUR = NYU_SUR + R1.SUM_SUR ")
                    End If

                Case "SYUKKO"
                    If gunyTANA_SUR_KBN = FKDef.genmTanaSurKbn.Jur Then
                        cysSQL.AppendLine(" SYU_SUR = SYU_SUR + (R1.SUM_JUR * -1) ")
                    Else
                        cysSQL.AppendLine(" SYU_SUR = SYU_SUR + (R1.SUM_SUR * -1) ")
                    End If

            End Select

            cysSQL.AppendLine("FROM")
            cysSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            cysSQL.AppendLine("  INNER JOIN (")
            ' R1 sums movement rows per warehouse and product, limited by the inner join to
            ' products already present in this scope's work rows.
            cysSQL.AppendLine("SELECT")
            cysSQL.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")

            cysSQL.AppendLine(" SUM(SHR.SUR) AS SUM_SUR,")
            cysSQL.AppendLine(" SUM(SHR.JUR) AS SUM_JUR ")

            cysSQL.AppendLine("FROM")
            cysSQL.AppendLine(" R31_SOUKO_HIN AS SHR ")
            cysSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            cysSQL.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")

            cysSQL.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
            ' The scope conditions appear in both the inner and the outer join; without them here,
            ' work rows of other TANID, settlement dates or companies with the same SOUKO_CD and
            ' HIN_CD would multiply each movement row in the sums.
            cysSQL.AppendLine(" WK.TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                               " WK.SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                               "WK.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            cysSQL.AppendLine("WHERE")

            ' gunyZAIKO_KJN picks which movement date is tested, INOUT_YMD or DEN_YMD. From and To
            ' are inclusive while each work row's ST_KAZN_YMD is exclusive, so a movement dated
            ' exactly on ST_KAZN_YMD is left out.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                cysSQL.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
                cysSQL.AppendLine(" SHR.INOUT_YMD >= '" & chkZai_SqlStr(PI_KIKAN_FROM) & "' AND")
                cysSQL.AppendLine(" SHR.INOUT_YMD <= '" & chkZai_SqlStr(PI_KIKAN_TO) & "' AND")
            Else
                cysSQL.AppendLine(" SHR.DEN_YMD  > WK.ST_KAZN_YMD AND")
                cysSQL.AppendLine(" SHR.DEN_YMD  >= '" & chkZai_SqlStr(PI_KIKAN_FROM) & "' AND")
                cysSQL.AppendLine(" SHR.DEN_YMD  <= '" & chkZai_SqlStr(PI_KIKAN_TO) & "' AND")
            End If

            ' Each kind selects movement rows by one code column: DEN_BNR_CD for SIR and URI,
            ' DENKU_CD for the other four, with SYUKKO taking two codes. The trailing AND of each
            ' branch is closed by the company condition appended next.
            Select Case PI_Kbn
                Case "SIR"
                    cysSQL.AppendLine(" (SHR.DEN_BNR_CD = '1') AND")
                Case "URI"
                    cysSQL.AppendLine(" (SHR.DEN_BNR_CD = '5') AND")
                Case "PRD_SEIHIN"
                    cysSQL.AppendLine(" (SHR.DENKU_CD = 'A10') AND")
                Case "PRD_BUZAI"
                    cysSQL.AppendLine(" (SHR.DENKU_CD = 'A11') AND")
                Case "NYUUKO"
                    cysSQL.AppendLine(" (SHR.DENKU_CD = '711') AND")
                Case "SYUKKO"
                    ' The parentheses keep the OR inside this one condition; without them, rows
                    ' with code 713 would match regardless of the date and company conditions.
                    cysSQL.AppendLine(" (SHR.DENKU_CD = '712' OR")
                    cysSQL.AppendLine("  SHR.DENKU_CD = '713') AND")
            End Select
            cysSQL.AppendLine(" SHR.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "' ")

            ' Grouping by the work row's keys gives one R1 row per warehouse and product, so each
            ' target row receives a single value.
            cysSQL.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
            cysSQL.AppendLine("  ) AS R1 ON ")
            cysSQL.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
            cysSQL.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
            cysSQL.AppendLine(" WK1.TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                               "WK1.SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                               "WK1.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            '更新SQL生成 - END

            retCode = gcnnMain.RunSql(cysSQL.ToString, 0)
            ' Exit Try skips the success assignment, so the result stays -255 and the caller gets
            ' this message.
            If retCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回発生数量）"
                Exit Try
            End If

            '正常終了
            chkZai_FncMakeWk1_KonSur = 0

        Catch exp As Exception
            ' GetFrame(0) of a stack trace taken here is this function's own frame, so the message
            ' carries the exception text, the declaring type and this function's name; the result
            ' stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & _
                        st.GetMethod().ReflectedType.ToString & vbCrLf & _
                        st.GetMethod().Name
        Finally
        End Try


    End Function

    ''' <summary>
    ''' 在庫1次ワーク作成 [今回残高数量]
    ''' </summary>
    ''' <param name="PI_KET_YMD">  決算開始日</param>
    ''' <param name="PO_ErrMsg">   エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function chkZai_FncMakeWk1_KonZan( _
        ByVal PI_KET_YMD As String, _
        ByRef PO_ErrMsg As String) As Integer

        '----------------------------------------------------------------------------
        'メソッド名   ：在庫1次ワーク作成 [今回残高数量]
        '機能名       ：METHOD Php$FncMakeWk_KonZan(TxtKIKAN_FROM, TxtKIKAN_TO, strZENKURIDATE)
        '説明         ：在庫1次ワークに今回残高数数量を更新する
        '関連関数     ：None
        '引数         ：Byrefで受けたHidden項目がある場合、そのHidden項目名
        '             ：その他　i=Δ - 入力パラメタ、 Ω= - 出力パラメタ､s= - 入出力パラメタ
        'PI_KET_YMD   ：sΔ - 決算開始日
        'PO_ErrMsg    ：sΩ - エラーメッセージ
        '返り値       ：0 - 正常、 0以外 - エラーあり
        '----------------------------------------------------------------------------

        Dim cysSQL As New System.Text.StringBuilder

        Dim retCode As Com01Def.Com01Err

        chkZai_FncMakeWk1_KonZan = -255

        Try
            PO_ErrMsg = ""

            '在庫1次ワークに今回残高数量を更新する

            '更新SQL生成 - START
            cysSQL.Length = 0
            ' Three UPDATEs run in order over all work rows of this scope, each reading what the
            ' earlier one wrote: the balance quantity, then amounts for TANA_HOU other than 12,
            ' then amounts for TANA_HOU equal to 12. A failure stops at that step and the later
            ' steps do not run.
            cysSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            ' Example: ZEN_ZAN_SUR 100, SIR_SUR 50, URI_SUR 30, NYU_SUR 10, SYU_SUR 5 gives 100 +
            ' 50 - 30 + 10 - 5 = 125. In SQL a NULL in any term makes KON_ZAN_SUR NULL.
            cysSQL.AppendLine(" KON_ZAN_SUR = (ZEN_ZAN_SUR + SIR_SUR - URI_SUR + NYU_SUR - SYU_SUR) ")
            cysSQL.AppendLine("WHERE")
            cysSQL.AppendLine(" TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                              "SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                              "KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            '更新SQL生成 - END

            retCode = gcnnMain.RunSql(cysSQL.ToString, 0)
            If retCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高数量）"
                Exit Try
            End If

            '更新SQL生成 - START
            cysSQL.Length = 0
            cysSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            ' Reads KON_ZAN_SUR written by the previous statement. Example: KON_ZAN_SUR 125 and
            ' TANKA 80 give KON_ZAN_KIN 10000.
            cysSQL.AppendLine(" KON_ZAN_KIN = (KON_ZAN_SUR * TANKA), ")
            ' The CASE guards the division when HIRI_SUR is 0. Example: KON_ZAN_SUR 120, HIRI_SUR
            ' 12, CASE_TANKA 500 gives 120 / 12 * 500 = 5000.
            cysSQL.AppendLine(" CASE_KON_ZAN_KIN = (CASE HIRI_SUR WHEN 0 THEN 0 ELSE (KON_ZAN_SUR / HIRI_SUR * CASE_TANKA) END) ")
            cysSQL.AppendLine("WHERE")
            ' This statement and the next split rows on TANA_HOU; a row whose TANA_HOU is NULL
            ' meets neither condition and keeps its old amounts.
            cysSQL.AppendLine(" TANA_HOU <> " & 12 & " AND")
            cysSQL.AppendLine(" TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                              "SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                              "KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            '更新SQL生成 - END

            retCode = gcnnMain.RunSql(cysSQL.ToString, 0)
            If retCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高金額）"
                Exit Try
            End If

            '更新SQL生成 - START
            cysSQL.Length = 0
            cysSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            ' Here the amount ignores TANKA and is ST_KAZN_KIN_NUKI + AVG_RUI_ZEIOFF, but only
            ' while the balance quantity is non-zero: with 3000 and 200 and KON_ZAN_SUR 5 it is
            ' 3200, and with KON_ZAN_SUR 0 it is 0. CASE_KON_ZAN_KIN is also 0 when HIRI_SUR is 0,
            ' like the guard in the previous statement.
            cysSQL.AppendLine(" KON_ZAN_KIN = (CASE WHEN KON_ZAN_SUR = 0 THEN 0 ELSE (ST_KAZN_KIN_NUKI + AVG_RUI_ZEIOFF) END), ")
            cysSQL.AppendLine(" CASE_KON_ZAN_KIN = (CASE WHEN HIRI_SUR  = 0 THEN 0 WHEN KON_ZAN_SUR = 0 THEN 0 ELSE (ST_KAZN_KIN_NUKI + AVG_RUI_ZEIOFF) END) ")
            cysSQL.AppendLine("WHERE")
            cysSQL.AppendLine(" TANA_HOU = " & 12 & " AND")
            cysSQL.AppendLine(" TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                              "SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                              "KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            '更新SQL生成 - END

            retCode = gcnnMain.RunSql(cysSQL.ToString, 0)
            If retCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高金額　倉庫移動平均）"
                Exit Try
            End If

            '正常終了
            chkZai_FncMakeWk1_KonZan = 0

        Catch exp As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & _
                        st.GetMethod().ReflectedType.ToString & vbCrLf & _
                        st.GetMethod().Name
        Finally
        End Try


    End Function

    ''' <summary>
    ''' 在庫1次ワーク作成 [売上実績]
    ''' </summary>
    ''' <param name="PI_KIKAN_FROM">対象期間（From）</param>
    ''' <param name="PI_KIKAN_TO">  対象期間（To）</param>
    ''' <param name="PI_KET_YMD">   決算開始日</param>
    ''' <param name="PO_ErrMsg">    エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function chkZai_FncMakeWk1_UriZeioff( _
        ByVal PI_KIKAN_FROM As String, _
        ByVal PI_KIKAN_TO As String, _
        ByVal PI_KET_YMD As String, _
        ByRef PO_ErrMsg As String) As Integer

        '----------------------------------------------------------------------------
        'メソッド名   ：在庫1次ワーク作成 [売上実績]
        '機能名       ：METHOD Php$FncMakeWk_UriZeioff(TxtKIKAN_FROM, TxtKIKAN_TO, strZENKURIDATE)
        '説明         ：在庫1次ワークに売上実績数量を更新する
        '関連関数     ：None
        '引数         ：Byrefで受けたHidden項目がある場合、そのHidden項目名
        '             ：その他　i=Δ - 入力パラメタ、 Ω= - 出力パラメタ､s= - 入出力パラメタ
        'PI_KIKAN_FROM：sΔ - 対象期間（From）
        'PI_KIKAN_TO  ：sΔ - 対象期間（To）
        'PI_KET_YMD   ：sΔ - 決算開始日
        'PO_ErrMsg    ：sΩ - エラーメッセージ
        '返り値       ：0 - 正常、 0以外 - エラーあり
        '----------------------------------------------------------------------------

        Dim cysSQL As New System.Text.StringBuilder

        Dim retCode As Com01Def.Com01Err

        chkZai_FncMakeWk1_UriZeioff = -255

        Try
            PO_ErrMsg = ""

            '売上実績の更新

            '更新SQL生成 - START
            cysSQL.Length = 0
            ' Overwrites SUR, URI_ZEIOFF and GEN_ZEIOFF of matched work rows with period totals
            ' from the sales detail D12; as with the other updates, rows without sales in the
            ' period keep their previous values.
            cysSQL.AppendLine("UPDATE WBI01_ZAIKO_1 SET")
            cysSQL.AppendLine(" SUR = R1.SUM_SUR, ")
            cysSQL.AppendLine(" URI_ZEIOFF = R1.SUM_ZEIOFF, ")
            cysSQL.AppendLine(" GEN_ZEIOFF = R1.SUM_GEN_ZEIOFF ")
            cysSQL.AppendLine("FROM")
            cysSQL.AppendLine(" WBI01_ZAIKO_1 AS WK1 ")
            cysSQL.AppendLine("  INNER JOIN (")
            cysSQL.AppendLine("SELECT")
            cysSQL.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")

            cysSQL.AppendLine(" SUM(D12.SUR) AS SUM_SUR, ")
            cysSQL.AppendLine(" SUM(D12.ZEIOFF) AS SUM_ZEIOFF, ")
            cysSQL.AppendLine(" SUM(D12.GEN_ZEIOFF) AS SUM_GEN_ZEIOFF ")

            cysSQL.AppendLine("FROM")
            cysSQL.AppendLine(" D12_URI_BD AS D12 ")
            cysSQL.AppendLine(" INNER JOIN WBI01_ZAIKO_1 AS WK ON ")
            cysSQL.AppendLine(" WK.SOUKO_CD = D12.SOUKO_CD AND")
            cysSQL.AppendLine(" WK.HIN_CD = D12.HIN_CD AND ")
            cysSQL.AppendLine(" WK.TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                               " WK.SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                               "WK.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")

            ' The header D11 is added with a comma and tied to D12 only through the WHERE
            ' conditions on KAISYA_CD and DATA_NO, so the date tested is the header's DEN_YMD.
            cysSQL.AppendLine(" ,D11_URI_HD AS D11 ")

            cysSQL.AppendLine("WHERE")
            ' Unlike chkZai_FncMakeWk1_KonSur, the date basis here is DEN_YMD whatever
            ' gunyZAIKO_KJN holds; the bounds work the same way, with From and To inclusive and
            ' ST_KAZN_YMD exclusive.
            cysSQL.AppendLine(" D11.DEN_YMD  > WK.ST_KAZN_YMD AND")
            cysSQL.AppendLine(" D11.DEN_YMD  >= '" & chkZai_SqlStr(PI_KIKAN_FROM) & "' AND")
            cysSQL.AppendLine(" D11.DEN_YMD  <= '" & chkZai_SqlStr(PI_KIKAN_TO) & "' AND")
            cysSQL.AppendLine(" D11.KAISYA_CD = D12.KAISYA_CD AND ")
            cysSQL.AppendLine(" D11.DATA_NO = D12.DATA_NO AND ")
            cysSQL.AppendLine(" D12.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "' ")

            cysSQL.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")

            cysSQL.AppendLine("  ) AS R1 ON ")
            cysSQL.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
            cysSQL.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")
            cysSQL.AppendLine(" WK1.TANID = '" & chkZai_SqlStr(gstrTanmatu) & "' AND " & _
                               "WK1.SETL_YMD = '" & chkZai_SqlStr(PI_KET_YMD) & "' AND " & _
                               "WK1.KAISYA_CD = '" & chkZai_SqlStr(gstrKaiCd) & "'")
            '更新SQL生成 - END

            retCode = gcnnMain.RunSql(cysSQL.ToString, 0)
            If retCode <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回売上実績）"
                Exit Try
            End If

            '正常終了
            chkZai_FncMakeWk1_UriZeioff = 0

        Catch exp As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & _
                        st.GetMethod().ReflectedType.ToString & vbCrLf & _
                        st.GetMethod().Name
        Finally
        End Try


    End Function

    ''' <summary>
    ''' SQL文字列リテラル用の値変換（シングルクォートの二重化）
    ''' </summary>
    ''' <param name="PI_Value">値</param>
    ''' <returns>変換後の値</returns>
    ''' <remarks></remarks>
    Private Function chkZai_SqlStr(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, and each single quote is doubled so the value can sit
        ' between the quotes of a SQL literal: a'b becomes a''b.
        Return If(PI_Value, "").Replace("'", "''")
    End Function

End Module
