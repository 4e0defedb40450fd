' Builds journal work rows for sales, receipts and purchases by running one INSERT ... SELECT per
' call into WF22_SIWAKE_URI, WF22_SIWAKE_NYK or WF22_SIWAKE_SIR. Each statement joins slip headers
' and lines with the slip type (C06_DENKU), the account mapping (C82_BUGYO) and the customer or
' supplier and department masters. The Kuro functions read the current slip tables and select rows
' through module-level state: output kind, optional slip-date range, transfer kind and company
' code. The Aka functions read the log tables for one DATA_NO and MNT_YMD, with DATA_KBN chosen by
' the caller. Every function returns 0 on success, otherwise -255 with PO_ErrMsg set.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Module MDL_F22_001

    '---------------------------------------------------------------------------------------
    ' Procedure : Insert_WF22_SIWAKE_URI_Aka
    ' DateTime  : 2018/08/06 16:16
    ' Purpose   : F22_売上奉行仕訳ワーク追加
    '---------------------------------------------------------------------------------------
    '
    Private Function Insert_WF22_SIWAKE_URI_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, _
                                                ByVal PI_DataKbn As enmDataKbn, _
                                                ByRef PO_ErrMsg As String, _
                                                Optional PI_MntYmd_Del As String = "") As Integer

        ' Receives the result code of RunSql, which the Select Case below turns into the return
        ' value and message.
        Dim cnErr As Com01Def.Com01Err
        Dim strSQL As String
        ' Starts at the failure value and becomes 0 only on Com01Err.Ok, so an error code or an
        ' exception returns -255. Callers should test for 0 rather than for a particular negative
        ' value.
        Dim nRet As Integer = -255

        Try

            ' Cleared first so that a successful call hands back an empty message even if the
            ' caller passed in old text.
            PO_ErrMsg = ""
            strSQL = ""

            ' The INSERT column list and the SELECT list match by position, not by name. A new
            ' column must go at the same place in both halves.
            strSQL = strSQL & "INSERT INTO WF22_SIWAKE_URI ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " TOKSK_CD, "
            strSQL = strSQL & " TAX_PROC_FL, "
            strSQL = strSQL & " M32_BUGYO_HJO, "
            strSQL = strSQL & " M28_BUGYO_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " KEIJO_FL, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " ZEIDEN_FL, "
            strSQL = strSQL & " GENKAKE_FL, "
            strSQL = strSQL & " SUR_FUGO, "
            strSQL = strSQL & " TANKA_FUGO, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " IKKATUZEI,"             '2018/08/08 売上一括税伝票フラグを売上仕訳ワークへ対応 ADD
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' The enum is concatenated as its number, so the caller's PI_DataKbn is stored
            ' unchanged in every row this call writes.
            strSQL = strSQL & " " & PI_DataKbn & " AS DATA_KBN, "
            strSQL = strSQL & " UHL.DATA_NO, "
            strSQL = strSQL & " UBL.MEI_SEQ,"
            strSQL = strSQL & " UHL.DEN_YMD, "
            strSQL = strSQL & " UHL.DEN_NO, "
            strSQL = strSQL & " UHL.TOKSK_CD, "
            strSQL = strSQL & " UHL.TAX_PROC_FL, "
            ' Both master codes are copied under prefixed names, and the INNER JOINs below require
            ' both masters to exist.
            strSQL = strSQL & " TK.BUGYO_HJO AS M32_BUGYO_HJO, "
            strSQL = strSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL = strSQL & " UHL.TEKI_NM1, "
            strSQL = strSQL & " UHL.TEKI_NM2, "
            strSQL = strSQL & " UHL.KEIJO_FL, "

            '取消時のUPDATEを考慮する
            If PI_DataKbn = enmDataKbn.Rireki_Del Then

                ' For Rireki_Del the log's own values are replaced: TENSO_FL becomes the literal
                ' 2, LOG_FL becomes Delete and MNT_YMD becomes PI_MntYmd_Del. Example: a log row
                ' stamped with MNT_YMD A, read for a deletion stamped B, is written with MNT_YMD
                ' B. PI_MntYmd_Del is read only on this branch.
                strSQL = strSQL & " " & 2 & " AS TENSO_FL, "
                strSQL = strSQL & " " & genmLogKbn.Delete & " AS LOG_FL, "
                ' Single quotes are doubled so the value stays inside the SQL string literal.
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                ' For every other DATA_KBN the three fields come straight from the header log row.
                strSQL = strSQL & " UHL.TENSO_FL, "
                strSQL = strSQL & " UHL.LOG_FL, "
                strSQL = strSQL & " UHL.MNT_YMD, "

            End If

            strSQL = strSQL & " UBL.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.ZEIDEN_FL, "
            strSQL = strSQL & " DK.GENKAKE_FL, "
            strSQL = strSQL & " DK.SUR_FUGO, "
            strSQL = strSQL & " DK.TANKA_FUGO, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            strSQL = strSQL & " UBL.KIN, "
            strSQL = strSQL & " UBL.ZEIOFF, "
            strSQL = strSQL & " UBL.ZEI, "
            strSQL = strSQL & " UBL.IKKATUZEI, "        '2018/08/08 売上一括税伝票フラグを売上仕訳ワークへ対応 ADD
            strSQL = strSQL & " BSM.KARI_KMK, "
            strSQL = strSQL & " BSM.KASI_KMK "
            strSQL = strSQL & "FROM "
            ' The header log and the line log are matched on company, DATA_NO and MNT_YMD, so only
            ' lines logged with the same maintenance stamp as the header are read.
            strSQL = strSQL & " DR11_URI_HD_LOG AS UHL "
            strSQL = strSQL & " INNER JOIN DR12_URI_BD_LOG AS UBL ON "
            strSQL = strSQL & "  (UHL.KAISYA_CD = UBL.KAISYA_CD AND "
            strSQL = strSQL & "   UHL.DATA_NO = UBL.DATA_NO AND "
            strSQL = strSQL & "   UHL.MNT_YMD = UBL.MNT_YMD) "
            ' All joins are INNER. A line whose DENKU_CD lacks a C06_DENKU or C82_BUGYO row is
            ' left out without any error, and so is a header whose customer or department code
            ' lacks a master row.
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (UBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   UBL.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & "  (UHL.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL = strSQL & "   UHL.TOKSK_CD = TK.TOKSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (UHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   UHL.BUKA_CD = BK.BUKA_CD) "
            strSQL = strSQL & "WHERE "

            ' Only slip types with SIWAKE_FL = 1 produce journal rows. Lines of other types are
            ' skipped even when the slip matches.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "
            ' PI_DataNo is embedded as a bare integer, while PI_MntYmd is quoted with its quotes
            ' doubled. Together they select exactly one logged version of one slip.
            strSQL = strSQL & " UHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nUriTenkiKbn & " AND "
            ' This is the last condition and it has no trailing AND. A new filter must be added
            ' before it and end with its own " AND ".
            strSQL = strSQL & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' The whole copy runs as this single statement on the shared module connection
            ' gcnnMain.
            cnErr = gcnnMain.RunSql(strSQL, 0)
            ' Only Ok sets nRet to 0. A primary key clash, a lock and any other code each leave
            ' -255 and a message that names the sales work table.
            Select Case cnErr
                Case Com01Def.Com01Err.Ok
                    nRet = 0
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(売上))"
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(売上))"
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function itself, so the message adds its
            ' declaring type and method name after the exception text. nRet is still -255 here.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

        End Try

        ' There is one return after the Try block, so the success path and every failure path all
        ' return through nRet.
        Return nRet

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : Insert_WF22_SIWAKE_NYK_Kuro
    ' DateTime  : 2018/08/03 14:47
    ' Purpose   : F22_入金奉行仕訳ワーク追加
    '---------------------------------------------------------------------------------------
    '
    Private Function Insert_WF22_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Copies, in one statement, every current receipt line that passes the module filters.
        ' DATA_KBN and LOG_FL are fixed to Real (0) and Init, while the history version copies LOG_FL from the
        ' log.
        Dim cnErr As Com01Def.Com01Err
        ' Filled one piece at a time. Its WHERE clause depends on g_nOutKbn and on the date-range
        ' globals when this function runs.
        Dim strSQL As String
        ' Stays -255 unless RunSql reports Ok, and that includes the exception path.
        Dim nRet As Integer = -255

        Try

            ' Reset so that success returns an empty message.
            PO_ErrMsg = ""
            strSQL = ""

            ' Columns and SELECT items correspond by position, so both lists must change together.
            strSQL = strSQL & "INSERT INTO WF22_SIWAKE_NYK ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " TOKSK_CD, "
            strSQL = strSQL & " M32_BUGYO_HJO, "
            strSQL = strSQL & " M28_BUGYO_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " M24_BUGYO_HJO, "
            strSQL = strSQL & " TEG_NO, "
            strSQL = strSQL & " TEG_YMD, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' Unlike the Aka variant, DATA_KBN is a fixed enum value and not a parameter.
            strSQL = strSQL & " " & enmDataKbn.Real & " AS DATA_KBN, "
            strSQL = strSQL & " NH.DATA_NO, "
            strSQL = strSQL & " NB.MEI_SEQ,"
            strSQL = strSQL & " NH.DEN_YMD, "
            strSQL = strSQL & " NH.DEN_NO, "
            strSQL = strSQL & " NH.TOKSK_CD, "
            strSQL = strSQL & " TK.BUGYO_HJO AS M32_BUGYO_HJO, "
            strSQL = strSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL = strSQL & " NH.TEKI_NM1, "
            strSQL = strSQL & " NH.TEKI_NM2, "
            ' TENSO_FL and MNT_YMD are copied from the current header, and only LOG_FL is forced.
            strSQL = strSQL & " NH.TENSO_FL, "
            strSQL = strSQL & " " & genmLogKbn.Init & " AS LOG_FL, "
            strSQL = strSQL & " NH.MNT_YMD, "
            strSQL = strSQL & " NB.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            ' KZ comes from a LEFT JOIN, so it is NULL when the line's KOZA_CD has no M24_KOZA
            ' row. ISNULL turns that, or a NULL BUGYO_HJO, into an empty string so the column
            ' receives no NULL from here.
            strSQL = strSQL & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            strSQL = strSQL & " NB.TEG_NO, "
            strSQL = strSQL & " NB.TEG_YMD, "
            strSQL = strSQL & " NB.KIN, "
            strSQL = strSQL & " NB.ZEIOFF, "
            strSQL = strSQL & " NB.ZEI, "
            ' When KARI_BUN_FL is 1, the debit account follows the type of the line's bank
            ' account: type 2 picks KARI_BUN_KMK1 and type 1 picks KARI_BUN_KMK2. Any other type falls
            ' back to KARI_KMK. A line with no M24_KOZA match also falls back, because its NULL
            ' KOZA_SYU matches no WHEN.
            strSQL = strSQL & " CASE BSM.KARI_BUN_FL "
            ' A NULL KARI_BUN_FL matches no WHEN either, so such a line also takes BSM.KARI_KMK.
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN BSM.KARI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & 1 & " THEN BSM.KARI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE BSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE BSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "
            strSQL = strSQL & " BSM.KASI_KMK "
            strSQL = strSQL & "FROM "
            ' Current header and lines are matched only on company and DATA_NO, since these tables
            ' carry no maintenance stamp in the join.
            strSQL = strSQL & " D71_NYUKN_HD AS NH "
            strSQL = strSQL & " INNER JOIN D72_NYUKN_BD AS NB ON "
            strSQL = strSQL & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            strSQL = strSQL & "   NH.DATA_NO = NB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   NB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL = strSQL & "   NH.TOKSK_CD = TK.TOKSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   NH.BUKA_CD = BK.BUKA_CD) "
            ' This is the only outer join. Lines with no bank account or an unknown one are kept,
            ' and the other joins still drop unmatched rows.
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   NB.KOZA_CD = KZ.KOZA_CD) "
            strSQL = strSQL & "WHERE "

            ' Restricts the copy to slip types flagged SIWAKE_FL = 1.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "

            ' g_nOutKbn chooses between two non-overlapping sets: with Sumi only headers whose
            ' TENSO_FL equals Sumi, and otherwise every header whose TENSO_FL differs from Sumi.
            If g_nOutKbn = genmOutKbn.Sumi Then
                strSQL = strSQL & " NH.TENSO_FL = " & genmTensoFl.Sumi & " AND "
            Else
                strSQL = strSQL & " NH.TENSO_FL <> " & genmTensoFl.Sumi & " AND "
            End If

            '### 2020/03/03 ADD START ----------------------------------
            '伝票日付Fromの指定があれば添付する。
            If (g_sDenYmdFr.Trim <> "") Then
                ' Each bound is added only when it is non-blank after trimming. Both bounds are
                ' inclusive, and giving only one of them leaves the other side open.
                strSQL = strSQL & " NH.DEN_YMD >= '" + Replace(g_sDenYmdFr, "'", "''") + "' AND "
            End If
            '伝票日付Toの指定があれば添付する。
            If (g_sDenYmdTo.Trim <> "") Then
                ' Ends with " AND " like every optional filter, because the company condition
                ' always follows.
                strSQL = strSQL & " NH.DEN_YMD <= '" + Replace(g_sDenYmdTo, "'", "''") + "' AND "
            End If
            '### 2020/03/03 ADD  END  ----------------------------------

            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nNykTenkiKbn & " AND "
            ' The final condition, with no trailing AND. It keeps the copy to the current company
            ' gcnnMain works for, taken from gstrKaiCd.
            strSQL = strSQL & " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' All matching receipt lines are inserted by this one call.
            cnErr = gcnnMain.RunSql(strSQL, 0)

            ' Maps the result code: Ok gives 0, and each failure keeps -255 with a message naming
            ' the receipt work table.
            Select Case cnErr
                Case Com01Def.Com01Err.Ok
                    nRet = 0

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(入金))"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(入金))"

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
            End Select

        Catch ex As Exception
            ' Reports the exception text followed by this function's type and name, taken from the
            ' current stack frame.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

        End Try

        ' Returns 0 only after a successful insert.
        Return nRet

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : Insert_WF22_SIWAKE_NYK_Aka
    ' DateTime  : 2018/08/02 16:16
    ' Purpose   : F22_入金奉行仕訳ワーク追加
    '---------------------------------------------------------------------------------------
    '
    Private Function Insert_WF22_SIWAKE_NYK_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, _
                                                ByVal PI_DataKbn As enmDataKbn, _
                                                ByRef PO_ErrMsg As String, _
                                                Optional PI_MntYmd_Del As String = "") As Integer

        ' Holds the RunSql result mapped below.
        Dim cnErr As Com01Def.Com01Err
        Dim strSQL As String
        ' Remains -255 on any failure, so 0 is the only success value.
        Dim nRet As Integer = -255

        Try

            ' Cleared first so success leaves no stale message.
            PO_ErrMsg = ""
            strSQL = ""

            ' Writes to the same receipt work table as Insert_WF22_SIWAKE_NYK_Kuro, with the same
            ' positional column list.
            strSQL = strSQL & "INSERT INTO WF22_SIWAKE_NYK ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " TOKSK_CD, "
            strSQL = strSQL & " M32_BUGYO_HJO, "
            strSQL = strSQL & " M28_BUGYO_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " M24_BUGYO_HJO, "
            strSQL = strSQL & " TEG_NO, "
            strSQL = strSQL & " TEG_YMD, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' The caller's PI_DataKbn becomes the stored DATA_KBN, so one function writes both
            ' ordinary history rows and deletion rows.
            strSQL = strSQL & " " & PI_DataKbn & " AS DATA_KBN, "
            strSQL = strSQL & " NHL.DATA_NO, "
            strSQL = strSQL & " NBL.MEI_SEQ,"
            strSQL = strSQL & " NHL.DEN_YMD, "
            strSQL = strSQL & " NHL.DEN_NO, "
            strSQL = strSQL & " NHL.TOKSK_CD, "
            strSQL = strSQL & " TK.BUGYO_HJO AS M32_BUGYO_HJO, "
            strSQL = strSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL = strSQL & " NHL.TEKI_NM1, "
            strSQL = strSQL & " NHL.TEKI_NM2, "

            '取消時のUPDATEを考慮する
            If PI_DataKbn = enmDataKbn.Rireki_Del Then

                ' For Rireki_Del the row gets TENSO_FL 2, LOG_FL Delete and the caller's
                ' PI_MntYmd_Del in place of the log values. This is the same override as in
                ' Insert_WF22_SIWAKE_URI_Aka.
                strSQL = strSQL & " " & 2 & " AS TENSO_FL, "
                strSQL = strSQL & " " & genmLogKbn.Delete & " AS LOG_FL, "
                strSQL = strSQL & " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                ' For any other DATA_KBN the values logged on the header are kept.
                strSQL = strSQL & " NHL.TENSO_FL, "
                strSQL = strSQL & " NHL.LOG_FL, "
                strSQL = strSQL & " NHL.MNT_YMD, "

            End If

            strSQL = strSQL & " NBL.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            ' Empty string when the line's account is not found, because of the LEFT JOIN below.
            strSQL = strSQL & " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            strSQL = strSQL & " NBL.TEG_NO, "
            strSQL = strSQL & " NBL.TEG_YMD, "
            strSQL = strSQL & " NBL.KIN, "
            strSQL = strSQL & " NBL.ZEIOFF, "
            strSQL = strSQL & " NBL.ZEI, "
            ' The same debit-account choice as in Insert_WF22_SIWAKE_NYK_Kuro, applied to the
            ' logged lines. Example: KARI_BUN_FL 1 with an account of KOZA_SYU 1 writes
            ' KARI_BUN_KMK2.
            strSQL = strSQL & " CASE BSM.KARI_BUN_FL "
            strSQL = strSQL & "  WHEN 1 THEN "
            strSQL = strSQL & "   CASE KZ.KOZA_SYU "
            strSQL = strSQL & "    WHEN " & 2 & " THEN BSM.KARI_BUN_KMK1 "
            strSQL = strSQL & "    WHEN " & 1 & " THEN BSM.KARI_BUN_KMK2 "
            strSQL = strSQL & "    ELSE BSM.KARI_KMK "
            strSQL = strSQL & "   END "
            strSQL = strSQL & "  ELSE BSM.KARI_KMK "
            strSQL = strSQL & " END AS KARI_KMK, "
            strSQL = strSQL & " BSM.KASI_KMK "
            strSQL = strSQL & "FROM "
            ' Header and line logs are matched on company, DATA_NO and MNT_YMD, so only the lines
            ' of the one logged version are read.
            strSQL = strSQL & " DR71_NYUKN_HD_LOG AS NHL "
            strSQL = strSQL & " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            strSQL = strSQL & "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            strSQL = strSQL & "   NHL.DATA_NO = NBL.DATA_NO AND "
            strSQL = strSQL & "   NHL.MNT_YMD = NBL.MNT_YMD) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   NBL.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            strSQL = strSQL & "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   NHL.BUKA_CD = BK.BUKA_CD) "
            ' Keeps logged lines even when their KOZA_CD has no M24_KOZA row.
            strSQL = strSQL & " LEFT JOIN M24_KOZA AS KZ ON "
            strSQL = strSQL & "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            strSQL = strSQL & "   NBL.KOZA_CD = KZ.KOZA_CD) "
            strSQL = strSQL & "WHERE "

            ' Only slip types flagged for journal output are copied.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "
            ' Selects one logged version of one slip: the number is embedded as an integer and the
            ' stamp as a quoted string.
            strSQL = strSQL & " NHL.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " NHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' Uses the receipt transfer kind, the same global as the Kuro variant.
            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nNykTenkiKbn & " AND "
            ' No trailing AND, since this is the last condition.
            strSQL = strSQL & " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Runs the single INSERT ... SELECT on the shared connection.
            cnErr = gcnnMain.RunSql(strSQL, 0)

            ' Ok gives 0. Key clash, lock and other failures each set a message naming the receipt
            ' work table and keep -255.
            Select Case cnErr
                Case Com01Def.Com01Err.Ok
                    nRet = 0

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(入金))"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(入金))"

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
            End Select

        Catch ex As Exception
            ' Adds this function's type and name from stack frame 0 to the exception message.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

        End Try

        ' Single exit point for success and failure.
        Return nRet

    End Function


    '---------------------------------------------------------------------------------------
    ' Procedure : Insert_WF22_SIWAKE_SIR_Kuro
    ' DateTime  : 2018/08/06 15:14
    ' Purpose   : F22_仕入奉行仕訳ワーク追加
    '---------------------------------------------------------------------------------------
    '
    Private Function Insert_WF22_SIWAKE_SIR_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Copies, in one statement, every current purchase line that passes the module filters
        ' into WF22_SIWAKE_SIR, with DATA_KBN and LOG_FL fixed to Real (0) and Init.
        Dim cnErr As Com01Def.Com01Err
        ' Built in pieces. Its WHERE clause depends on g_nOutKbn, gunyAKAKUROTENKI_KBN and the
        ' date-range globals.
        Dim strSQL As String
        ' Becomes 0 only when RunSql returns Ok.
        Dim nRet As Integer = -255

        Try

            ' Reset so that success returns an empty message.
            PO_ErrMsg = ""
            strSQL = ""

            ' The purchase columns mirror the sales layout with SIRSK_CD and M42_BUGYO_HJO instead
            ' of the customer fields. Order must match the SELECT list.
            strSQL = strSQL & "INSERT INTO WF22_SIWAKE_SIR ("
            strSQL = strSQL & " DATA_KBN, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " MEI_SEQ,"
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " DEN_NO, "
            strSQL = strSQL & " SIRSK_CD, "
            strSQL = strSQL & " TAX_PROC_FL, "
            strSQL = strSQL & " M42_BUGYO_HJO, "
            strSQL = strSQL & " M28_BUGYO_BMN, "
            strSQL = strSQL & " TEKI_NM1, "
            strSQL = strSQL & " TEKI_NM2, "
            strSQL = strSQL & " KEIJO_FL, "
            strSQL = strSQL & " TENSO_FL, "
            strSQL = strSQL & " LOG_FL, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " DENKU_RM, "
            strSQL = strSQL & " ZEIDEN_FL, "
            strSQL = strSQL & " GENKAKE_FL, "
            strSQL = strSQL & " SUR_FUGO, "
            strSQL = strSQL & " TANKA_FUGO, "
            strSQL = strSQL & " KNG_FUGO, "
            strSQL = strSQL & " KIN, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " IKKATUZEI,"
            strSQL = strSQL & " KARI_KMK, "
            strSQL = strSQL & " KASI_KMK "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            ' DATA_KBN is fixed for current purchase slips, not taken from a parameter.
            strSQL = strSQL & " " & enmDataKbn.Real & " AS DATA_KBN, "
            strSQL = strSQL & " SH.DATA_NO, "
            strSQL = strSQL & " SB.MEI_SEQ,"
            strSQL = strSQL & " SH.DEN_YMD, "
            strSQL = strSQL & " SH.DEN_NO, "
            strSQL = strSQL & " SH.SIRSK_CD, "
            strSQL = strSQL & " SH.TAX_PROC_FL, "
            ' The supplier master supplies the supplementary code. Its INNER JOIN drops slips
            ' whose supplier is missing from M42_SIRSK.
            strSQL = strSQL & " SR.BUGYO_HJO AS M42_BUGYO_HJO, "
            strSQL = strSQL & " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            strSQL = strSQL & " SH.TEKI_NM1, "
            strSQL = strSQL & " SH.TEKI_NM2, "
            strSQL = strSQL & " SH.KEIJO_FL, "
            ' TENSO_FL and MNT_YMD come from the current header, while LOG_FL is forced to Init.
            strSQL = strSQL & " SH.TENSO_FL, "
            strSQL = strSQL & " " & genmLogKbn.Init & " AS LOG_FL, "
            strSQL = strSQL & " SH.MNT_YMD, "
            strSQL = strSQL & " SB.DENKU_CD, "
            strSQL = strSQL & " DK.DENKU_RM, "
            strSQL = strSQL & " DK.ZEIDEN_FL, "
            strSQL = strSQL & " DK.GENKAKE_FL, "
            strSQL = strSQL & " DK.SUR_FUGO, "
            strSQL = strSQL & " DK.TANKA_FUGO, "
            strSQL = strSQL & " DK.KNG_FUGO, "
            strSQL = strSQL & " SB.KIN, "
            strSQL = strSQL & " SB.ZEIOFF, "
            strSQL = strSQL & " SB.ZEI, "
            strSQL = strSQL & " SB.IKKATUZEI,"
            strSQL = strSQL & " BSM.KARI_KMK, "
            strSQL = strSQL & " BSM.KASI_KMK "
            strSQL = strSQL & "FROM "
            ' Current purchase header and lines are matched on company and DATA_NO only.
            strSQL = strSQL & " D31_SIR_HD AS SH "
            strSQL = strSQL & " INNER JOIN D32_SIR_BD AS SB ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            strSQL = strSQL & "   SH.DATA_NO = SB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            strSQL = strSQL & "   DK.DENKU_CD = BSM.DENKU_CD) "
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS SR ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = SR.KAISYA_CD AND "
            strSQL = strSQL & "   SH.SIRSK_CD = SR.SIRSK_CD) "
            strSQL = strSQL & " INNER JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & "  (SH.KAISYA_CD = BK.KAISYA_CD AND "
            strSQL = strSQL & "   SH.BUKA_CD = BK.BUKA_CD) "
            strSQL = strSQL & "WHERE "

            ' Restricts the copy to slip types flagged SIWAKE_FL = 1.
            strSQL = strSQL & " DK.SIWAKE_FL = " & 1 & " AND "

            ' Three header filters. With output kind Sumi, only headers with both TENSO_FL and
            ' KEIJO_FL equal to Sumi pass. Otherwise, when gunyAKAKUROTENKI_KBN is Ari, the Else
            ' condition is widened with an OR. Without Ari, only headers with TENSO_FL not Sumi
            ' and KEIJO_FL Sumi pass.
            If g_nOutKbn = genmOutKbn.Sumi Then
                strSQL = strSQL & " SH.TENSO_FL = " & genmTensoFl.Sumi & " AND "
                strSQL = strSQL & " SH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ElseIf (gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                ' The outer parentheses keep the OR from binding with the surrounding ANDs.
                ' Without them the later date, transfer-kind and company conditions would apply
                ' only to the second alternative.
                strSQL = strSQL & " ("
                strSQL = strSQL & " ("
                strSQL = strSQL & " SH.TENSO_FL <> " & genmTensoFl.Sumi & " AND "
                strSQL = strSQL & " SH.KEIJO_FL = " & genmKeijoFl.Sumi & " "
                strSQL = strSQL & " ) OR ( "
                ' The second alternative admits headers with TENSO_FL 2 and KEIJO_FL Mi. The
                ' literal 2 is the same TENSO_FL value that the Aka functions write for Rireki_Del
                ' rows.
                strSQL = strSQL & " SH.TENSO_FL = " & 2 & " AND "
                strSQL = strSQL & " SH.KEIJO_FL = " & genmKeijoFl.Mi & " "
                strSQL = strSQL & " )"
                strSQL = strSQL & " ) AND "
            Else
                ' Without the Ari setting, only headers with KEIJO_FL Sumi whose TENSO_FL is not
                ' Sumi are copied.
                strSQL = strSQL & " SH.TENSO_FL <> " & genmTensoFl.Sumi & " AND "
                strSQL = strSQL & " SH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            End If

            '### 2020/03/03 ADD START ----------------------------------
            '伝票日付Fromの指定があれば添付する。
            If (g_sDenYmdFr.Trim <> "") Then
                ' Added only for a non-blank From value. Inclusive, with quotes doubled inside the
                ' literal.
                strSQL = strSQL & " SH.DEN_YMD >= '" + Replace(g_sDenYmdFr, "'", "''") + "' AND "
            End If
            '伝票日付Toの指定があれば添付する。
            If (g_sDenYmdTo.Trim <> "") Then
                ' Inclusive upper bound, added only when the To value is non-blank after trimming.
                strSQL = strSQL & " SH.DEN_YMD <= '" + Replace(g_sDenYmdTo, "'", "''") + "' AND "
            End If
            '### 2020/03/03 ADD  END  ----------------------------------

            strSQL = strSQL & " BSM.TENKI_KBN = " & g_nSirTenkiKbn & " AND "
            ' Last condition, with no trailing AND. It limits the copy to the company in
            ' gstrKaiCd.
            strSQL = strSQL & " SH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Inserts every matching purchase line in one statement.
            cnErr = gcnnMain.RunSql(strSQL, 0)
            ' Ok gives 0. Key clash, lock and other failures set a message naming the purchase
            ' work table and keep -255.
            Select Case cnErr
                Case Com01Def.Com01Err.Ok
                    nRet = 0

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & "(奉行仕訳ワーク(仕入))"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & "(奉行仕訳ワーク(仕入))"

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の追加に失敗しました。"
            End Select

        Catch ex As Exception
            ' The exception message is followed by this function's type and name from the current
            ' stack frame.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

        End Try

        ' Returns 0 only after RunSql reported Ok.
        Return nRet

    End Function


End Module
