' Recomputes credit limits of parent billing customers from twelve months of sales and outstanding
' notes, stores them, and notifies staff whose customer's current receivable exceeds the new
' limit. JikkoYosinGendoUpdate checks the mail settings, sets the period in m_Joken and loads
' three tables into one DataSet through Read_KaisiSaiken, MakeSql_TukiUrikake and MakeSql_Tegata.
' Inside one transaction it then clears every limit and lets UpdateYsnGak write the new ones.
' UpdateYsnGak hands over-limit rows to MakeMail_YsnOver, which either queues a mail or logs a
' line. The queue is sent only after the commit, and the log then goes to the login staff.
Imports System.Text

Module MDL_F09_001

#Region "定数定義"

    ''' <summary>
    ''' Names of the three DataTables loaded into one DataSet; UpdateYsnGak finds the tables again
    ''' by these names, so the fill and the lookup must use the same constants.
    ''' </summary>
    Private Const CTBL_KAISI_ZAN As String = "kaisi"
    Private Const CTBL_KIKAN_KIN As String = "kikan"
    Private Const CTBL_TEGATA_KIN As String = "Tegata"

#End Region

    ''' <summary>
    ''' Login staff record set in JikkoYosinGendoUpdate; MakeMail_YsnOver, SendMail_Inpman and
    ''' SendMail_ByMssage read its MAIL, MAIL_ACCOUNT and MAIL_PASS, so it must be set before any of
    ''' them run.
    ''' </summary>
    Private m_loginTanto As gtypTanto_Rec

    ''' <summary>
    ''' Log that MakeMail_YsnOver appends to for customers whose staff has no address;
    ''' JikkoYosinGendoUpdate deletes it at the start of each run, so it holds only that run's
    ''' lines.
    ''' </summary>
    Private m_errFilePath As String         '与信額オーバー一覧ファイル
    ''' <summary>
    ''' Mails queued by MakeMail_YsnOver while the transaction is open and sent only after the
    ''' commit.
    ''' </summary>
    Private m_MailList As New List(Of Net.Mail.MailMessage)     '送信リスト

    ''' <summary>
    ''' Returns 0 on success and keeps -255 on every early exit, with PO_ErrMsg set where a message
    ''' is known; a failed mail after the commit also returns -255, and in that case the new limits
    ''' are already stored.
    ''' </summary>
    Public Function JikkoYosinGendoUpdate(ByRef PO_ErrMsg As String) As Integer

        Dim sql As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim wExitTran As Boolean = False

        ' Return値 > 0:正常  0:警告  < 0:エラー ------------------------------------------------------
        JikkoYosinGendoUpdate = -255

        Try
            PO_ErrMsg = ""
            ds = New DataSet

            ' Clearing the queue and the path keeps mails and log entries from an earlier call in
            ' the same process from being sent again.
            m_MailList.Clear()
            m_errFilePath = ""

            'パラメータチェック
            If gunySMTP_SERVER.Trim = "" OrElse gunyMAIL_PORT = 0 Then
                ' Checked before any database work because mails are sent only after the commit;
                ' without this, limits would be stored before the missing setting surfaced.
                PO_ErrMsg = "運用設定でメール送信SMTPサーバとメール送信ポート番号が設定されていません"
                Exit Function
            End If

            'ログイン担当者情報の読み込み
            If FK02_Search_Tanto(gstrInpMan, False, FK02Siyokbn.SiyoAll, "", "") < 0 Then
                PO_ErrMsg = "ログイン担当者の担当者マスタデータ読み込みに失敗しました"
                Exit Function
            End If
            ' FK02_Search_Tanto fills gusrFK02_Tanto for gstrInpMan; address, account and password
            ' are all required because the login staff is the sender, the SMTP login and the
            ' recipient of the log.
            If "" = gusrFK02_Tanto.MAIL.Trim OrElse
                    "" = gusrFK02_Tanto.MAIL_ACCOUNT.Trim OrElse
                    "" = gusrFK02_Tanto.MAIL_PASS.Trim Then
                PO_ErrMsg = "ログイン担当者のメール設定がされていません。担当者登録で設定してください"
                Exit Function
            End If

            Dim ltypInpTanto As New gtypTanto_Rec
            ltypInpTanto.Initialize()
            ltypInpTanto = gusrFK02_Tanto
            ' The mail methods read the login staff from m_loginTanto rather than from
            ' gusrFK02_Tanto.
            m_loginTanto = ltypInpTanto

            'ファイルのパスを作成
            If 0 <> Com05.Com05_PathBuild(gstrMyTmpDirNm, "YosinUpdate_" & Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log", m_errFilePath) Then
                Exit Function
            End If

            'ファイルを削除
            System.IO.File.Delete(m_errFilePath)

            With m_Joken
                .Initialize()

                ' bflgToday is the first day of the current month; KikanTo is the day before it,
                ' the last day of the previous month, and KikanFr is twelve months before it. The
                ' window is therefore the twelve whole months ending last month, and every day of
                ' a given month yields the same window.
                Dim bflgToday As Date = Com06.Com06_StrToDate(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01")

                .KikanTo = bflgToday.AddDays(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                .KikanFr = bflgToday.AddMonths(-12).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End With

            '期間開始時点での売掛金額を計算
            If Read_KaisiSaiken(ds, PO_ErrMsg) < 0 Then
                ' Read_KaisiSaiken sets its own PO_ErrMsg, so none is set here.
                Exit Function
            End If

            '期間内の売掛金額をセット
            If gcnnMain.ExecuteAdapter(MakeSql_TukiUrikake(), ds, CTBL_KIKAN_KIN) < 0 Then
                ' Both this load and the notes load embed m_Joken in their SQL, so they must come
                ' after the period is set; all three loads run before the transaction begins.
                PO_ErrMsg = "期間内の月別売掛金額の取得に失敗しました"
                Exit Function
            End If

            '現在締後の未落手形を取得
            If gcnnMain.ExecuteAdapter(MakeSql_Tegata(), ds, CTBL_TEGATA_KIN) < 0 Then
                PO_ErrMsg = "未落手形の取得に失敗しました"
                Exit Function
            End If

            '0.トランザクションの開始
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From here until the commit, the Finally block rolls back on any exit, including the
            ' early returns from the clear and from UpdateYsnGak.
            wExitTran = True

            '現在の請求先担当者が登録されている与信限度額を全てクリアする。
            '（担当者未設定も含む）
            sql.Length = 0
            ' Every customer row of the company is reset, not only parent rows, so any customer
            ' that UpdateYsnGak does not write ends with a limit of 0.
            sql.AppendLine("UPDATE M32_TOKSK SET ")
            sql.AppendLine(" YSN_T_DAY = '29991231', ")
            sql.AppendLine(" YSN_T_GAK = 0 ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sql.ToString, 0) < 0 Then
                PO_ErrMsg = "与信限度額のクリアに失敗しました"
                Exit Function
            End If

            '与信限度額をセットする
            If UpdateYsnGak(ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            'コミット
            gcnnMain.Commit()
            ' Clearing the flag after the commit keeps the Finally block from rolling back a
            ' committed transaction.
            wExitTran = False

            ' Mails go out only after the commit, so a rollback never leaves notices for limits
            ' that were not stored; the first failure stops the loop, leaving later mails unsent
            ' while the limits stay committed.
            For lioucnt = 0 To m_MailList.Count - 1
                If SendMail_ByMssage(m_MailList(lioucnt), PO_ErrMsg) < 0 Then
                    '送信失敗
                    Exit Function
                End If
            Next

            '送信失敗リストがあれば添付してInpmanに送信する
            If Com05_CheckFileExist(m_errFilePath, False) = 0 Then
                ' The log file exists only if MakeMail_YsnOver wrote a line for a staff member
                ' without an address; it is then mailed to the login staff as an attachment.
                If SendMail_Inpman(PO_ErrMsg) < 0 Then
                    Exit Function
                End If

            End If

            Return 0

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here is the current method, so the message names this
            ' function and its module; every method below uses the same pattern.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            ' Rolls back whenever the function leaves between BeginTrans and the commit, whether
            ' by Exit Function or by exception.
            If wExitTran Then
                gcnnMain.RollBack()
                wExitTran = False
            End If

            Try
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
                'ignore
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 開始時現在の与信額計算
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function Read_KaisiSaiken(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sql As New StringBuilder
        Dim lSubSql As New StringBuilder
        ' Return値 > 0:正常  0:警告  < 0:エラー ------------------------------------------------------
        Read_KaisiSaiken = -255

        Try
            PO_ErrMsg = ""

            ' Builds one row per parent customer (OYA_FL = 1) that has a balance row in
            ' M63_SEQSK_ZAN; the INNER JOIN drops customers without one, and the LEFT JOIN to
            ' M29_TANTO yields a blank MAIL when the staff record is missing.
            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" TK.SEQSK_CD, ")
            sql.AppendLine(" TK.TOKSK_RM, ")
            sql.AppendLine(" TK.EIG_TNT_CD, ")
            sql.AppendLine(" TK.YSN_T_DAY, TK.YSN_T_GAK, TK.YSN_R_DAY, TK.YSN_R_GAK, ")
            sql.AppendLine(" IsNull(M29.MAIL,'') AS MAIL, ")
            ' ZAN_KIN is the balance at the start of the period: ST_URZN_KIN plus posted sales and
            ' outstanding notes dated after ST_URZN_YMD and before KikanFr. NOW_KIN is the same
            ' sum up to today, and UpdateYsnGak compares it with the new limit.
            sql.AppendLine(" (ZAN.ST_URZN_KIN + IsNull(URIK_ZEN.KIN, 0) + IsNull(TEG_ZEN.KIN, 0)) AS ZAN_KIN, ")
            sql.AppendLine(" IsNull(TEG_ZEN.KIN, 0) AS TEG_ZEN_KIN, ")
            sql.AppendLine(" (ZAN.ST_URZN_KIN + IsNull(URIK_NOW.KIN, 0) + IsNull(TEG_NOW.KIN, 0)) AS NOW_KIN ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" M32_TOKSK AS TK ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            sql.AppendLine(" M29.TAN_CD = TK.EIG_TNT_CD AND ")
            sql.AppendLine(" M29.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
            sql.AppendLine(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ")
            sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Two passes append the same pair of derived tables with different aliases and date
            ' bounds: pass 0 builds URIK_ZEN and TEG_ZEN ending before KikanFr, and pass 1 builds
            ' URIK_NOW and TEG_NOW ending today.
            For lioucnt = 0 To 1

                lSubSql.Length = 0
                If lioucnt = 0 Then
                    sql.AppendLine(" /* 期間From前日までの売掛金額  */")
                Else
                    sql.AppendLine(" /* 本日の売掛金額  */")
                End If
                sql.AppendLine(" LEFT JOIN (")
                sql.AppendLine(" SELECT ")
                sql.AppendLine("  R11.SEQSK_CD,")
                ' Each sale counts with its tax, ZEIOFF plus ZEI; only posted rows (KEIJO_FL = 1)
                ' dated after the balance's own ST_URZN_YMD are summed.
                sql.AppendLine("  SUM(R11.ZEIOFF + R11.ZEI) AS KIN ")
                sql.AppendLine(" FROM ")
                sql.AppendLine("   R11_URINYUKN AS R11 ")
                sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
                sql.AppendLine("   ZAN.SEQSK_CD = R11.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")
                sql.AppendLine(" WHERE ")
                sql.AppendLine("  R11.DEN_YMD > ZAN.ST_URZN_YMD AND ")
                If lioucnt = 0 Then
                    ' The bound is strict, so sales dated on KikanFr itself fall only in the
                    ' monthly table from MakeSql_TukiUrikake, which starts at KikanFr, and are not
                    ' counted twice.
                    sql.AppendLine("  R11.DEN_YMD < '" & m_Joken.KikanFr & "' AND  ")
                Else
                    sql.AppendLine("  R11.DEN_YMD <= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND  ")
                End If

                sql.AppendLine("  R11.KEIJO_FL = " & 1 & " AND ")
                sql.AppendLine("  R11.KAISYA_CD = '" & gstrKaiCd & "' ")
                sql.AppendLine(" GROUP BY R11.SEQSK_CD ")
                If lioucnt = 0 Then
                    sql.AppendLine(") AS URIK_ZEN ON ")
                    sql.AppendLine(" TK.TOKSK_CD = URIK_ZEN.SEQSK_CD")
                Else
                    sql.AppendLine(") AS URIK_NOW ON ")
                    sql.AppendLine(" TK.TOKSK_CD = URIK_NOW.SEQSK_CD")
                End If

                If lioucnt = 0 Then
                    sql.AppendLine(" /* 期間From前日までに登録されているの未落手形  */")
                Else
                    sql.AppendLine(" /* 本日までに登録されている未落手形  */")
                End If

                sql.AppendLine(" LEFT JOIN (")
                sql.AppendLine(" SELECT ")
                sql.AppendLine("  H.SEQSK_CD,")
                sql.AppendLine("  SUM(B.KIN) AS KIN ")
                sql.AppendLine(" FROM ")
                sql.AppendLine(" D71_NYUKN_HD AS H ")
                sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
                sql.AppendLine("  B.DATA_NO= H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
                sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
                sql.AppendLine("   ZAN.SEQSK_CD = H.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")
                sql.AppendLine(" WHERE ")
                Dim SSL3 As String = "'614','684','61D','61F'"
                ' Only note lines whose DENKU_CD is in this list are summed; MakeSql_Tegata uses
                ' the same list, which lets the subtraction of TEG_ZEN_KIN in UpdateYsnGak offset
                ' the notes its month loop adds back.
                sql.AppendLine("  B.DENKU_CD IN (" & SSL3 & ") AND ")
                sql.AppendLine("  H.DEN_YMD > ZAN.ST_URZN_YMD AND ")

                If lioucnt = 0 Then
                    sql.AppendLine("  H.DEN_YMD < '" & m_Joken.KikanFr & "' AND  ")
                    ' Pass 0 keeps notes issued before the period that are still outstanding after
                    ' its end (TEG_YMD_HEN later than KikanTo); pass 1 keeps notes of any issue
                    ' date still outstanding after today.
                    sql.AppendLine("  B.TEG_YMD_HEN > '" & m_Joken.KikanTo & "' AND  ")
                Else
                    sql.AppendLine("  B.TEG_YMD_HEN > '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND  ")
                End If
                sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "'")
                sql.AppendLine(" GROUP BY H.SEQSK_CD ")
                If lioucnt = 0 Then
                    sql.AppendLine(") AS TEG_ZEN ON ")
                    sql.AppendLine(" TK.TOKSK_CD = TEG_ZEN.SEQSK_CD")
                Else
                    sql.AppendLine(") AS TEG_NOW ON ")
                    sql.AppendLine(" TK.TOKSK_CD = TEG_NOW.SEQSK_CD")
                End If

            Next

            sql.AppendLine("WHERE ")
            sql.AppendLine(" TK.OYA_FL = " & 1 & " AND ")
            sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' UpdateYsnGak walks the rows in this SEQSK_CD order.
            sql.AppendLine(" ORDER BY TK.SEQSK_CD ")

            If gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, CTBL_KAISI_ZAN) < 0 Then
                PO_ErrMsg = "期間開始残高の取得に失敗しました"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function
    ''' <summary>
    ''' 売掛金額取得SQL作成
    ''' </summary>
    ''' <returns></returns>
    Public Function MakeSql_TukiUrikake() As String
        ' Returns one row per customer and month (DEN_YM as yyyyMM) with posted sales from KikanFr
        ' to KikanTo; TEG_KIN is a constant 0. The WHERE clause filters on R11, so a customer or
        ' month without sales produces no row, and UpdateYsnGak treats a missing month as no
        ' change.
        Dim sql As New StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" ZAN.SEQSK_CD, ")
        sql.AppendLine(" LEFT(R11.DEN_YMD,6) AS DEN_YM,")
        sql.AppendLine(" SUM(R11.ZEIOFF + R11.ZEI) AS URIK_KIN, ")
        sql.AppendLine(" 0 AS TEG_KIN ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        sql.AppendLine(" LEFT JOIN R11_URINYUKN AS R11 ON ")
        sql.AppendLine("  R11.SEQSK_CD = ZAN.SEQSK_CD AND R11.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" WHERE ")
        sql.AppendLine("  (R11.DEN_YMD BETWEEN '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanTo & "') AND  ")
        sql.AppendLine("  R11.DEN_YMD > ZAN.ST_URZN_YMD AND ")
        sql.AppendLine("  R11.KEIJO_FL = " & 1 & " AND ")
        sql.AppendLine("  ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" GROUP BY ZAN.SEQSK_CD, LEFT(R11.DEN_YMD,6) ")

        Return sql.ToString

    End Function
    ''' <summary>
    '''未落集計
    ''' </summary>
    Public Function MakeSql_Tegata() As String
        ' Returns notes grouped by customer, issue month DEN_YM and TEG_YMD_HEN, up to KikanTo
        ' with no lower bound, so notes issued before the period are included; keeping TEG_YMD_HEN
        ' in the grouping lets UpdateYsnGak pick, for each month end, only the notes still
        ' outstanding.
        Dim sql As New StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" H.SEQSK_CD, ")
        sql.AppendLine(" LEFT(H.DEN_YMD,6) AS DEN_YM,")
        sql.AppendLine(" B.TEG_YMD_HEN,")

        sql.AppendLine(" 0 AS URIK_KIN, ")
        sql.AppendLine(" SUM(B.KIN) AS TEG_KIN ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" D71_NYUKN_HD AS H ")
        sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
        sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")

        sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON")
        sql.AppendLine("  ZAN.SEQSK_CD = H.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")

        sql.AppendLine(" WHERE ")
        Dim SSL3 As String = "'614','684','61D','61F'"
        sql.AppendLine("  B.DENKU_CD IN (" & SSL3 & ") AND ")
        sql.AppendLine("  H.DEN_YMD > ZAN.ST_URZN_YMD AND ")

        sql.AppendLine("  H.DEN_YMD <= '" & m_Joken.KikanTo & "' AND ")
        sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        sql.AppendLine(" GROUP BY H.SEQSK_CD, LEFT(H.DEN_YMD,6), B.TEG_YMD_HEN ")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' 与信限度調整額を更新する
    ''' </summary>
    ''' <returns>
    ''' </returns>
    Public Function UpdateYsnGak(ByRef PI_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' For each row of the kaisi table, the new limit is the highest of ZAN_KIN and each
        ' month-end exposure in the window: the running receivable (start balance plus sales of
        ' that and earlier months) plus notes still outstanding at that month end. Returns 0 once
        ' all rows are done and -255 on the first failed UPDATE or mail build, which makes the
        ' caller roll back.
        Dim sql As New StringBuilder

        '返り値初期化
        UpdateYsnGak = -255

        Dim lSks_Cd As String = ""   '請求先コード
        Dim lYsnGak As Decimal = 0
        Dim lCalcSaiken As Decimal = 0

        Dim lNowSaiken As Decimal = 0
        Dim ldrTana As DataRow = Nothing
        Dim ldateBflg As Date

        Try
            PO_ErrMsg = ""

            lSks_Cd = ""
            lYsnGak = 0
            lCalcSaiken = 0
            lNowSaiken = 0

            Dim ldrSaiken() As DataRow       '検索対象
            Dim ldrTegata() As DataRow       '検索対象

            With PI_ds.Tables(CTBL_KAISI_ZAN)
                Dim lTblUrik As DataTable = PI_ds.Tables(CTBL_KIKAN_KIN)
                Dim lTblTegKin As DataTable = PI_ds.Tables(CTBL_TEGATA_KIN)

                '請求先毎に該当期間内の売掛-入金（未落）の最高額を超えていたら
                '差分を与信限度調整額にプラスする。
                For lioucnt = 0 To .Rows.Count

                    ' The loop runs to Rows.Count inclusive: each pass first finishes the row
                    ' loaded in the previous pass (ldrTana, lSks_Cd, lYsnGak) and then loads the
                    ' next, so the extra last pass only finishes the final row. With an empty
                    ' table the single pass exits at once.
                    If lioucnt <> 0 Then
                        '請求先が変わる行で与信限度額を更新する
                        If lYsnGak > 0 Then

                            ' Only positive limits are written; other customers keep the 0 set by
                            ' the clear in JikkoYosinGendoUpdate. The UPDATE matches the row's
                            ' SEQSK_CD among parent rows.
                            sql.Length = 0
                            sql.AppendLine("UPDATE M32_TOKSK SET ")
                            sql.AppendLine(" YSN_T_GAK = " & lYsnGak & " ")
                            sql.AppendLine("WHERE ")
                            sql.AppendLine(" OYA_FL = " & 1 & " AND ")
                            sql.AppendLine(" SEQSK_CD = '" & lSks_Cd.Replace("'", "''") & "' AND ")
                            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                            If gcnnMain.RunSql(sql.ToString, 0) < 0 Then
                                PO_ErrMsg = "与信限度額の更新に失敗しました。" & _
                                            "請求先コード:" & lSks_Cd & "  " & _
                                            "与信限度額:" & lYsnGak.ToString("#,##0")
                                Exit Function
                            End If

                        End If

                        '請求先のcdが変わるタイミングで与信額が設定されているのに
                        '使途残高を上回っている場合、メール送信、ファイル書き込み処理
                        If lYsnGak <> 0 AndAlso lYsnGak < CDec(ldrTana.Item("NOW_KIN")) Then

                            ' The nonzero check also keeps the usage ratio in MakeMail_YsnOver
                            ' from dividing by zero; for example, a limit of 1,300 with NOW_KIN of
                            ' 1,500 queues a notice.
                            If MakeMail_YsnOver(ldrTana, lYsnGak, CDec(ldrTana.Item("NOW_KIN")), PO_ErrMsg) < 0 Then
                                Exit Function
                            End If
                        End If
                    End If

                    '最終行の請求先を処理した後はループを抜ける
                    If lioucnt = .Rows.Count Then Exit For

                    ldrTana = .Rows(lioucnt)

                    '請求先が変わったと判定するために請求先cdを判定
                    lSks_Cd = CStr(ldrTana.Item("SEQSK_CD")).Trim  '請求先コード

                    ' The limit starts at the opening balance, so it never ends below ZAN_KIN.
                    lYsnGak = CDec(ldrTana.Item("ZAN_KIN"))    '取込額
                    ' The notes in TEG_ZEN_KIN are unsettled at every month end of the period, so the
                    ' month loop below adds them; the running balance starts without them.
                    lNowSaiken = CDec(ldrTana.Item("ZAN_KIN")) - CDec(ldrTana.Item("TEG_ZEN_KIN"))    '現在決済分を加算する
                    lCalcSaiken = 0

                    ' ldateBflg steps through the twelve months of the window starting at KikanFr,
                    ' one month per pass.
                    ldateBflg = Com06_StrToDate(m_Joken.KikanFr)

                    For lPrdCnt = 0 To 11

                        ' MakeSql_TukiUrikake yields at most one row per customer and month, so
                        ' only element 0 is read. Notes are those issued in or before this month
                        ' and still outstanding at the month-end cutoff from Com06_99toDD; they
                        ' are re-summed each month rather than carried, because they drop out once
                        ' settled.
                        ldrSaiken = lTblUrik.Select("SEQSK_CD = '" & CStr(ldrTana.Item("SEQSK_CD")).Replace("'", "''") & "' AND " &
                                                    "DEN_YM = '" & ldateBflg.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "'", "")
                        ldrTegata = lTblTegKin.Select("SEQSK_CD = '" & CStr(ldrTana.Item("SEQSK_CD")).Replace("'", "''") & "' AND " &
                                                      "DEN_YM <= '" & ldateBflg.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND " &
                                                      " TEG_YMD_HEN >= '" & Com06_99toDD(ldateBflg.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99") & "'", "")

                        '残額を加算して最大与信額を求める
                        If ldrSaiken.Length <> 0 Then
                            ' lNowSaiken carries over from month to month, so it is the running
                            ' receivable; lCalcSaiken adds this month's outstanding notes on top
                            ' without changing it.
                            lNowSaiken = lNowSaiken + CDec(ldrSaiken(0).Item("URIK_KIN"))
                        End If
                        lCalcSaiken = lNowSaiken

                        '当月末時点で未落ちの手形を求める
                        For lioucntSub = 0 To ldrTegata.Length - 1
                            lCalcSaiken = lCalcSaiken + CDec(ldrTegata(lioucntSub).Item("TEG_KIN"))
                        Next
                        ' Example: ZAN_KIN 1,000 with TEG_ZEN_KIN 200 starts lNowSaiken at 800 and
                        ' the limit at 1,000. Month one, with sales 300 and notes 200, gives 800 +
                        ' 300 + 200 = 1,300 and raises the limit. Month two, with sales 100 and no
                        ' notes, gives 1,200 and leaves it at 1,300.
                        If lYsnGak < lCalcSaiken Then
                            lYsnGak = lCalcSaiken
                        End If

                        ldateBflg = ldateBflg.AddMonths(1)

                    Next

                Next

            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' メール作成
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PI_YsnGak"></param>
    ''' <param name="PI_NowSaiken"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function MakeMail_YsnOver(ByRef PI_dr As DataRow, PI_YsnGak As Decimal, PI_NowSaiken As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Builds one notice per customer and adds it to m_MailList unsent. When the staff address
        ' is blank, a line goes to the log file instead and 0 is still returned, so the run
        ' continues. An invalid address makes MailAddress throw, which returns -255 and stops
        ' UpdateYsnGak.
        Dim message As New Net.Mail.MailMessage
        Dim lmsgBody As String
        Dim lmsgSubject As String

        Dim sw As System.IO.StreamWriter = Nothing

        MakeMail_YsnOver = -255

        Try
            PO_ErrMsg = ""

            '担当者のメールアドレスが未設定の場合は別ファイルに書き込む
            If "" = CStr(PI_dr.Item("MAIL")).Trim Then
                ' Opened in append mode, which creates the file on first use, so lines for several
                ' customers collect in one log for SendMail_Inpman.
                sw = New System.IO.StreamWriter(m_errFilePath, True)
                sw.WriteLine("担当者コード[ " & CStr(PI_dr.Item("EIG_TNT_CD")).Trim & " ]のメールアドレスが設定されていないため、" & CStr(PI_dr.Item("TOKSK_RM")).Trim & "[ " & CStr(PI_dr.Item("SEQSK_CD")).Trim & " ]にメールを送信できませんでした" & "現在の売掛債権:" & PI_NowSaiken.ToString("#,##0") & " 通常与信枠:" & PI_YsnGak.ToString("#,##0"))
                sw.Close()
                sw.Dispose()
                sw = Nothing
                Return 0
            End If

            '件名
            lmsgSubject = "与信額通知 " & CStr(PI_dr.Item("TOKSK_RM")).Trim
            '本文
            lmsgBody = CStr(PI_dr.Item("TOKSK_RM")).Trim &
                        " [" & CStr(PI_dr.Item("SEQSK_CD")).Trim & "] の売掛債権が与信額を超えています。" & "　" & vbCrLf &
                        "現在の売掛債権:" & PI_NowSaiken.ToString("#,##0") & " 通常与信枠:" & PI_YsnGak.ToString("#,##0") & " 使用率:" & Com07_RoundDecimal(PI_NowSaiken / PI_YsnGak * 100, 1, Com07_RoundKbn.UpDown, False) & "%"

            ' The body's usage figure is NOW_KIN divided by the limit as a percentage, for example
            ' 1,500 / 1,300 × 100 ≈ 115.38 before Com07_RoundDecimal applies its precision
            ' argument of 1.
            message.BodyEncoding = System.Text.Encoding.GetEncoding("iso-2022-jp")
            message.IsBodyHtml = False

            message.Priority = Net.Mail.MailPriority.Normal
            'Subject文字列をBase64エンコードでエンコード
            Dim result As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-2022-JP").GetBytes(lmsgSubject))
            ' The subject is encoded by hand as an RFC 2047 encoded word, Base64 of the
            ' ISO-2022-JP bytes, so the Japanese text reaches the header in the same charset as
            ' the body.
            message.Subject = "=?ISO-2022-JP?B?" & result & "?="
            message.Body = lmsgBody

            ' The login staff is both sender and reply address; SendMail_ByMssage logs in to SMTP
            ' with the same staff member's account.
            message.From = New Net.Mail.MailAddress(m_loginTanto.MAIL)
            message.To.Add(New Net.Mail.MailAddress(CStr(PI_dr.Item("MAIL")).Trim))
            message.ReplyToList.Add(New Net.Mail.MailAddress(m_loginTanto.MAIL))

            ' The message stays undisposed in the queue until JikkoYosinGendoUpdate sends it after
            ' the commit.
            m_MailList.Add(message)

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' ＩｎｐＭａｎ宛てのメールを送信する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendMail_Inpman(ByRef PO_ErrMsg As String) As Integer
        SendMail_Inpman = -255

        ' Sends one message from the login staff to itself with the log file attached; unlike the
        ' queued notices, it is sent at once.
        Dim message As New Net.Mail.MailMessage
        Dim lmsgBody As String
        Dim lmsgSubject As String

        Try
            PO_ErrMsg = ""


            '件名
            lmsgSubject = "[与信限度額自動更新]与信額通知 " & "送信失敗"
            '本文
            lmsgBody = "メールの送信ができませんでした。" & vbCrLf &
                        "添付ファイルを確認してください"

            message.BodyEncoding = System.Text.Encoding.GetEncoding("iso-2022-jp")
            message.IsBodyHtml = False

            message.Priority = Net.Mail.MailPriority.Normal
            'Subject文字列をBase64エンコードでエンコード
            Dim result As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-2022-JP").GetBytes(lmsgSubject))
            message.Subject = "=?ISO-2022-JP?B?" & result & "?="
            message.Body = lmsgBody

            message.From = New Net.Mail.MailAddress(m_loginTanto.MAIL)
            message.To.Add(New Net.Mail.MailAddress(m_loginTanto.MAIL))
            message.ReplyToList.Add(New Net.Mail.MailAddress(m_loginTanto.MAIL))

            '添付ファイルセット
            message.Attachments.Add(New Net.Mail.Attachment(m_errFilePath))

            If SendMail_ByMssage(message, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Disposing the message also disposes its attachment, which releases the handle on the
            ' log file.
            message.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Returns 0 when the SMTP server accepts the message and -255 on any exception, with the error
    ''' text prefixed by a send-failure message.
    ''' </summary>
    Public Function SendMail_ByMssage(ByRef PI_message As Net.Mail.MailMessage, ByRef PO_ErrMsg As String) As Integer

        ' Return値 > 0:正常  0:警告  < 0:エラー ------------------------------------------------------
        SendMail_ByMssage = -255
        Try
            PO_ErrMsg = ""

            ' A new client is opened for each message and disposed by Using after the synchronous
            ' Send; the 200000 ms timeout applies to each send.
            Using client As New Net.Mail.SmtpClient(gunySMTP_SERVER, gunyMAIL_PORT) 'SMTPサーバとポート番号の設定
            ' ★★★設定要SMTP-AUTHを使用して、ServerやISP経由でメール送信するために必須★★★
            client.UseDefaultCredentials = False
            ' タイムアウトを200秒に設定
            client.Timeout = 200000
            ' クライアントにユーザー名とパスワードを設定(SMTP認証)
            Dim cred As New Net.NetworkCredential()
            ' The login staff's account is used.
            cred.UserName = m_loginTanto.MAIL_ACCOUNT
            cred.Password = m_loginTanto.MAIL_PASS
            ' UseDefaultCredentials is turned off first, so these explicit credentials, the login
            ' staff's account and password, are used for SMTP authentication.
            client.Credentials = cred
            'SMTPサーバーにメールを送信
            client.Send(PI_message)
            End Using

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = "メール送信に失敗しました" & ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Holds the period bounds as yyyyMMdd strings; JikkoYosinGendoUpdate fills them, and the SQL
    ''' builders and UpdateYsnGak embed or parse them, so they must be set before those calls.
    ''' </summary>
    Structure Joken
        '条件(値)**********************************************************************************

        Public KikanFr As String
        Public KikanTo As String

        Public Sub Initialize()
            '条件(値)******************************************************************************************************
            KikanFr = ""
            KikanTo = ""
        End Sub
    End Structure

End Module
