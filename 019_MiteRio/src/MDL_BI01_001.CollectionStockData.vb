' Runs two lookups and hands the rows back in a caller-supplied DataSet, returning 0 on success
' and -255 on any failure with text in PO_ErrMsg. chkKai_GetData first fills the
' WBI01_KAISYU_YOTEI work table through chkKai_Make_WBI01_KAISYU_YOTEI_1. It then runs one
' four-branch UNION ALL covering R13 collection schedules, R23 payment schedules, and the
' work-table rows for this terminal. chkZai_GetData builds its intermediate data, reads it back
' with SQL from chkZai_SubMakeSql_ReadWk1, and post-processes unit prices with
' chkZai_EditData_Tanka. Both read module-level state: m_joken filters, gstrKaiCd, gstrTanmatu,
' gcnnMain and, for the stock path, m_IsBatch and the m_frmSyori_chkZai progress form.
Imports LornefenCom.ComDA

Partial Module MDL_BI01_001

    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━
    '　機能：回収予定照会のデータを取得する。
    '　引数：(I-O)PO_ds :
    '　戻値：0=正常、0以外="E8：予期しないエラー"
    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━
    Public Function chkKai_GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Result of ExecuteAdapter; it is only compared with zero, and a negative value is treated
        ' as a failed read.
        Dim p_Err As Com01Def.Com01Err
        Dim Ret As Integer

        ' Preset failure code; only the final step of the Try sets 0, so every Exit Try and every
        ' caught exception returns -255.
        chkKai_GetData = -255

        ' A single builder accumulates all four SELECT branches and the trailing ORDER BY.
        Dim stbSQL As New System.Text.StringBuilder

        Try

            '初期処理

            PO_ErrMsg = ""

            ' Converted bounds used in the SQL text; a blank filter stays "" and its condition is
            ' left out further down.
            Dim KaiYmdFr As String '回収予定日（開始）
            Dim KaiYmdTo As String '回収予定日（終了）

            '回収予定日（開始）
            If m_joken.KaiYmdFr.Trim <> "" Then
                ' The trimmed filter value is passed to Com06_DDto99, and its result is compared
                ' as a string with KAISYU_YMD.
                KaiYmdFr = Com06_DDto99(m_joken.KaiYmdFr.Trim)
            Else
                KaiYmdFr = ""
            End If

            '回収予定日（終了）
            If m_joken.KaiYmdTo.Trim <> "" Then
                KaiYmdTo = Com06_DDto99(m_joken.KaiYmdTo.Trim)
            Else
                KaiYmdTo = ""
            End If

            ' The third and fourth branches read WBI01_KAISYU_YOTEI, so the work table must be
            ' built before the query runs; a negative result skips the query and keeps -255.
            Ret = chkKai_Make_WBI01_KAISYU_YOTEI_1(PO_ErrMsg)
            If Ret < 0 Then
                Exit Try
            End If

            '■SQL作成
            stbSQL.Length = 0

            ' First branch: collection schedule rows from R13; the amount goes to KAISYU_KIN and
            ' SIHA_KIN is zero.
            stbSQL.AppendFormat("SELECT " & vbCrLf)
            stbSQL.AppendFormat(" '回収' AS DATA_KBN, " & vbCrLf)
            stbSQL.AppendFormat(" '売上仕入' AS DEN_KBN, " & vbCrLf)

            ' The joins are LEFT JOINs, so a code with no master row still appears with a trailing
            ' space and an empty name via ISNULL. Under SQL Server's default null concatenation,
            ' JIGYOU_CD_NM becomes NULL when no M32 row matches, because the code itself is null.
            stbSQL.AppendFormat(" RTRIM(R13.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R13.SEQSK_CD) AS SEQSK_CD, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R13.SEQSK_CD) + ' ' + ISNULL(RTRIM(M32_S.TOKSK_RM),'') AS SEQSK_CD_RM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(M32_S.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R13.KAISYU_YMD) AS KAISYU_YMD, " & vbCrLf)

            ' The same CASE appears in all four branches and must be kept in step. For example, 2
            ' gives '2:現金', while any value outside 1–4, including NULL, gives '9:指定なし'.
            stbSQL.AppendFormat(" CASE R13.KAISYU_SYU_FL WHEN 1 THEN '1:振込' WHEN 2 THEN '2:現金' WHEN 3 THEN '3:手形' WHEN 4 THEN '4:相殺' ELSE '9:指定なし' END AS KAISYU_SYU_FL, " & vbCrLf)

            stbSQL.AppendFormat(" ISNULL(R13.KAISYU_KIN,0) AS KAISYU_KIN, " & vbCrLf)
            ' Placeholder column: UNION ALL needs the same column count and compatible types in
            ' every branch, so each branch zero-fills the amount it does not carry.
            stbSQL.AppendFormat(" 0 AS SIHA_KIN " & vbCrLf)
            stbSQL.AppendFormat("FROM " & vbCrLf)
            stbSQL.AppendFormat(" R13_KAISYU_YOTEI AS R13 " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            stbSQL.AppendFormat("  R13.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M32_TOKSK AS M32_S ON " & vbCrLf)
            stbSQL.AppendFormat("  R13.SEQSK_CD = M32_S.TOKSK_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  R13.KAISYA_CD = M32_S.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            stbSQL.AppendFormat("  M32_S.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  M32_S.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)
            ' Each optional date condition ends in AND, and the mandatory company condition closes
            ' the WHERE, so it is never left dangling. With only a start date, it reads
            ' "R13.KAISYU_YMD >= 'x' AND R13.KAISYA_CD = '...'".
            stbSQL.AppendFormat("WHERE " & vbCrLf)

            '回収予定日（開始）
            If m_joken.KaiYmdFr <> "" Then
                ' Single quotes are doubled before embedding, so a value such as A'B becomes
                ' 'A''B' in the SQL literal.
                stbSQL.AppendFormat("R13.KAISYU_YMD >= '" & Replace(KaiYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If

            '回収予定日（終了）
            If m_joken.KaiYmdTo <> "" Then
                stbSQL.AppendFormat("R13.KAISYU_YMD <= '" & Replace(KaiYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            '会社コード
            stbSQL.AppendFormat(" R13.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)

            ' UNION ALL keeps duplicate rows across branches instead of merging them.
            stbSQL.AppendFormat(" UNION ALL " & vbCrLf)

            ' Second branch: payment schedule rows from R23. SIHSK_CD is aliased to SEQSK_CD so it
            ' shares a column and sort key with customer codes, names come from the supplier
            ' master M42, and the amount goes to SIHA_KIN.
            stbSQL.AppendFormat(" SELECT " & vbCrLf)
            stbSQL.AppendFormat(" '支払' AS DATA_KBN, " & vbCrLf)
            stbSQL.AppendFormat(" '売上仕入' AS DEN_KBN, " & vbCrLf)

            stbSQL.AppendFormat(" RTRIM(R23.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R23.SIHSK_CD) AS SEQSK_CD, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R23.SIHSK_CD) + ' ' + ISNULL(RTRIM(M42_S.SIRSK_RM),'') AS SEQSK_CD_RM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(M42_S.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(R23.KAISYU_YMD) AS KAISYU_YMD, " & vbCrLf)

            stbSQL.AppendFormat(" CASE R23.KAISYU_SYU_FL WHEN 1 THEN '1:振込' WHEN 2 THEN '2:現金' WHEN 3 THEN '3:手形' WHEN 4 THEN '4:相殺' ELSE '9:指定なし' END AS KAISYU_SYU_FL, " & vbCrLf)

            stbSQL.AppendFormat(" 0 AS KAISYU_KIN, " & vbCrLf)
            stbSQL.AppendFormat(" ISNULL(R23.KAISYU_KIN,0) AS SIHA_KIN " & vbCrLf)
            stbSQL.AppendFormat("FROM " & vbCrLf)
            stbSQL.AppendFormat(" R23_KESAI_YOTEI AS R23 " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            stbSQL.AppendFormat("  R23.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M42_SIRSK AS M42_S ON " & vbCrLf)
            stbSQL.AppendFormat("  R23.SIHSK_CD = M42_S.SIRSK_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  R23.KAISYA_CD = M42_S.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            stbSQL.AppendFormat("  M42_S.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  M42_S.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat("WHERE " & vbCrLf)

            '回収予定日（開始）
            If m_joken.KaiYmdFr <> "" Then
                stbSQL.AppendFormat("R23.KAISYU_YMD >= '" & Replace(KaiYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If

            '回収予定日（終了）
            If m_joken.KaiYmdTo <> "" Then
                stbSQL.AppendFormat("R23.KAISYU_YMD <= '" & Replace(KaiYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            '会社コード
            stbSQL.AppendFormat(" R23.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)

            stbSQL.AppendFormat(" UNION ALL " & vbCrLf)

            '■SQL作成
            stbSQL.AppendFormat("SELECT " & vbCrLf)
            ' Third branch: rows from the work table built at the start, limited to this terminal,
            ' DATA_KBN '回収' and DEN_KBN '受発注残', with names from the customer master M32.
            stbSQL.AppendFormat(" BI01.DATA_KBN AS DATA_KBN, " & vbCrLf)
            stbSQL.AppendFormat(" BI01.DEN_KBN AS DEN_KBN, " & vbCrLf)

            stbSQL.AppendFormat(" RTRIM(BI01.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.SEQSK_CD) AS SEQSK_CD, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.SEQSK_CD) + ' ' + ISNULL(RTRIM(M32_S.TOKSK_RM),'') AS SEQSK_CD_RM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(M32_S.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.KAISYU_YMD) AS KAISYU_YMD, " & vbCrLf)

            stbSQL.AppendFormat(" CASE BI01.KAISYU_SYU_FL WHEN 1 THEN '1:振込' WHEN 2 THEN '2:現金' WHEN 3 THEN '3:手形' WHEN 4 THEN '4:相殺' ELSE '9:指定なし' END AS KAISYU_SYU_FL, " & vbCrLf)

            stbSQL.AppendFormat(" BI01.KAISYU_KIN AS KAISYU_KIN, " & vbCrLf)
            stbSQL.AppendFormat(" 0 AS SIHA_KIN " & vbCrLf)
            stbSQL.AppendFormat("FROM " & vbCrLf)
            stbSQL.AppendFormat(" WBI01_KAISYU_YOTEI AS BI01 " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            stbSQL.AppendFormat("  BI01.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M32_TOKSK AS M32_S ON " & vbCrLf)
            stbSQL.AppendFormat("  BI01.SEQSK_CD = M32_S.TOKSK_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  BI01.KAISYA_CD = M32_S.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            stbSQL.AppendFormat("  M32_S.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  M32_S.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat("WHERE " & vbCrLf)

            '回収予定日（開始）
            If m_joken.KaiYmdFr <> "" Then
                stbSQL.AppendFormat("BI01.KAISYU_YMD >= '" & Replace(KaiYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If

            '回収予定日（終了）
            If m_joken.KaiYmdTo <> "" Then
                stbSQL.AppendFormat("BI01.KAISYU_YMD <= '" & Replace(KaiYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            '端末ID
            stbSQL.AppendFormat(" BI01.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")

            stbSQL.AppendFormat(" BI01.DATA_KBN = '回収' AND " & vbCrLf)
            stbSQL.AppendFormat(" BI01.DEN_KBN = '受発注残' AND " & vbCrLf)

            '会社コード
            stbSQL.AppendFormat(" BI01.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)

            stbSQL.AppendFormat(" UNION ALL " & vbCrLf)

            '■SQL作成
            stbSQL.AppendFormat("SELECT " & vbCrLf)
            ' Fourth branch: the same work table restricted to '支払' rows, joined to the supplier
            ' master M42, with the amount placed in SIHA_KIN.
            stbSQL.AppendFormat(" BI01.DATA_KBN AS DATA_KBN, " & vbCrLf)
            stbSQL.AppendFormat(" BI01.DEN_KBN AS DEN_KBN, " & vbCrLf)

            stbSQL.AppendFormat(" RTRIM(BI01.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.SEQSK_CD) AS SEQSK_CD, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.SEQSK_CD) + ' ' + ISNULL(RTRIM(M42_S.SIRSK_RM),'') AS SEQSK_CD_RM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(M42_S.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            stbSQL.AppendFormat(" RTRIM(BI01.KAISYU_YMD) AS KAISYU_YMD, " & vbCrLf)

            stbSQL.AppendFormat(" CASE BI01.KAISYU_SYU_FL WHEN 1 THEN '1:振込' WHEN 2 THEN '2:現金' WHEN 3 THEN '3:手形' WHEN 4 THEN '4:相殺' ELSE '9:指定なし' END AS KAISYU_SYU_FL, " & vbCrLf)

            stbSQL.AppendFormat(" 0 AS KAISYU_KIN, " & vbCrLf)
            stbSQL.AppendFormat(" BI01.KAISYU_KIN AS SIHA_KIN " & vbCrLf)
            stbSQL.AppendFormat("FROM " & vbCrLf)
            stbSQL.AppendFormat(" WBI01_KAISYU_YOTEI AS BI01 " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            stbSQL.AppendFormat("  BI01.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M42_SIRSK AS M42_S ON " & vbCrLf)
            stbSQL.AppendFormat("  BI01.SEQSK_CD = M42_S.SIRSK_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  BI01.KAISYA_CD = M42_S.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            stbSQL.AppendFormat("  M42_S.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            stbSQL.AppendFormat("  M42_S.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)
            stbSQL.AppendFormat("WHERE " & vbCrLf)

            '回収予定日（開始）
            If m_joken.KaiYmdFr <> "" Then
                stbSQL.AppendFormat("BI01.KAISYU_YMD >= '" & Replace(KaiYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If

            '回収予定日（終了）
            If m_joken.KaiYmdTo <> "" Then
                stbSQL.AppendFormat("BI01.KAISYU_YMD <= '" & Replace(KaiYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            '端末ID
            stbSQL.AppendFormat(" BI01.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")

            stbSQL.AppendFormat(" BI01.DATA_KBN = '支払' AND " & vbCrLf)
            stbSQL.AppendFormat(" BI01.DEN_KBN = '受発注残' AND " & vbCrLf)

            '会社コード
            stbSQL.AppendFormat(" BI01.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)

            ' An ORDER BY after the last branch sorts the whole union and uses the aliases set in
            ' the first branch.
            stbSQL.AppendFormat("ORDER BY DATA_KBN ASC ,DEN_KBN ASC ,KAISYU_YMD ASC ,SEQSK_CD ASC")

            ' The combined statement fills PO_ds in one call. On a failed read PO_ErrMsg is set
            ' and -255 stays.
            p_Err = gcnnMain.ExecuteAdapter(stbSQL.ToString, PO_ds, "")
            If p_Err < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            chkKai_GetData = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message gives the
            ' exception text followed by this module's type and the method name.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                .GetMethod.ReflectedType.ToString & vbCrLf & _
                                .GetMethod.Name
            End With
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 在庫問合せデータを取得する
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=正常、0以外="E8：予期しないエラー" or "E9：要因エラー"</returns>
    ''' <remarks></remarks>
    Public Function chkZai_GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Negative values from ExecuteAdapter are treated as a failed read, as in chkKai_GetData.
        Dim p_Err As Com01Def.Com01Err
        ' Failure is the default result, and only the last step of the Try sets 0.
        chkZai_GetData = -255

        Dim WkDs As DataSet = Nothing

        Dim stbSQL As New System.Text.StringBuilder

        Try
            '初期処理
            PO_ErrMsg = ""

            Dim Ret As Integer
            '在庫問合せ用中間ファイル１の作成
            Ret = chkZai_GetZanItiranData()
            If Ret < 0 Then
                Exit Try
            End If

            '残高一覧表用中間ファイルのデータを取得
            stbSQL.Length = 0
            ' AppendLine places the ORDER BY on its own line after the SELECT text returned for
            ' the two empty arguments.
            stbSQL.AppendLine(chkZai_SubMakeSql_ReadWk1("", ""))
            stbSQL.AppendLine(" ORDER BY SETL_YMD, HIN_CD, SORT_KEY1, GROUP_CD, SORT_KEY2")

            ' On success, PO_ds holds the intermediate rows in the order SETL_YMD, HIN_CD,
            ' SORT_KEY1, GROUP_CD, SORT_KEY2.
            p_Err = gcnnMain.ExecuteAdapter(stbSQL.ToString, PO_ds, "")
            If p_Err < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            '倉庫移動平均の在庫単価（SQLでは0）を残高金額÷残高数量にする
            Call chkZai_EditData_Tanka()

            ' Progress and cancel checks happen only when not in batch mode. DoEvents lets the
            ' form register a click before CancelClicked is read.
            If Not m_IsBatch Then
                m_frmSyori_chkZai.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                ' A cancel here leaves PO_ds already filled, yet the method still returns -255
                ' with the stop message.
                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ' Reached only after the read, the price edit and, in interactive mode, the cancel
            ' check have all passed.
            chkZai_GetData = 0

        Catch ex As Exception
            ' The error text is built the same way as in chkKai_GetData, and the return value
            ' stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                .GetMethod.ReflectedType.ToString & vbCrLf & _
                                .GetMethod.Name
            End With
        Finally
        End Try

    End Function

End Module
