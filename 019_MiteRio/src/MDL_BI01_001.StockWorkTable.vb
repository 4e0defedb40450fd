' Builds the data behind the BI export. One function totals the outstanding customer-order or
' purchase-order amount for a selected row. The stock part splits the requested stock date range
' into settlement periods and rebuilds the stock aggregates for each one. chkZai_GetZanItiranData
' is the stock entry point: it calls chkZai_KikanSet to fill m_KikanLst from C02_HANB_NDO, clears
' earlier rows, then calls chkZai_FncMakeWkTbl_1 once per period with a date range and a
' settlement date; KikanFromYmd supplies each period's first day. The functions share module state
' (gcnnMain, gstrKaiCd, m_joken, m_KikanLst, m_IsBatch, the progress form). The Integer functions
' return 0 on success and -255 on failure (the total also returns 15 for no data), pass messages
' back by reference, and only chkZai_GetZanItiranData shows a message box.
Option Strict Off
Option Explicit On

Imports CASTCommon
Imports System.Text
Imports System.Reflection
Imports jp.co.fsi.common.dataaccess
Imports jp.co.fsi.common.constants
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Module MDL_BI01_001

    '決算期

#Region "受発注残 合計金額算出"

    '============================================================================================
    ' [機  能] 受発注残の合計金額算出
    ' [引  數] PI_SelData  : 選択データ
    '           PO_GokeiKin : 合計金額
    '           PO_ErrMsg   : エラーメッセージ
    ' [戻り値] -255:異常終了　0:正常終了　15:該当データなし
    ' [備  考] 
    '============================================================================================
    Private Function chkKai_CalcGokeiKin(ByVal PI_SelData As typResult _
                                       , ByRef PO_GokeiKin As Decimal _
                                       , ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim objData As DataSet
        ' Starts at -255 so every early GoTo ExitProc and every exception returns failure unless a
        ' branch sets 15 or the end sets 0.
        Dim RET_CD As Integer = -255
        Dim sbSql As StringBuilder = New StringBuilder

        objData = Nothing

        Try
            ' Outputs are reset first so a failed or empty result never leaves a caller's earlier
            ' total or message behind.
            PO_GokeiKin = 0
            PO_ErrMsg = ""
            sbSql.Length = 0

            ' Only the two DATA_KBN/DEN_KBN pairs below build a query: 回収 with 受発注残 reads customer
            ' orders, and 支払 with 受発注残 reads purchase orders.
            If PI_SelData.DATA_KBN = "回収" And PI_SelData.DEN_KBN = "受発注残" Then
                '受注残
                sbSql.AppendLine("SELECT ")
                ' The outstanding amount is the tax-inclusive total of the order lines minus the
                ' tax-inclusive sales already linked to them, and ISNULL makes a line with no
                ' shipment deduct 0. Example: one line of 1000 plus 100 tax with linked sales of
                ' 400 plus 40 gives 1100 - 440 = 660.
                sbSql.AppendLine(" SUM(D07.ZEIOFF + D07.ZEI) - SUM(ISNULL(SYUKKA.URI_ZEIOFF,0)+ISNULL(SYUKKA.URI_ZEI,0)) AS GOKEI_KIN ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" D06_JYU_HD AS D06")
                sbSql.AppendLine(" ,D07_JYU_BD AS D07 ")
                ' The derived table is grouped by company, order number and line, so it yields at
                ' most one row per order line and the outer SUM counts each D07 amount once.
                sbSql.AppendFormat(" LEFT JOIN (SELECT D08_SYU.KAISYA_CD, " & vbCrLf)
                sbSql.AppendFormat("   D08_SYU.JDATA_NO AS JDATA_NO, D08_SYU.JMEI_SEQ AS JMEI_SEQ, " & vbCrLf)
                sbSql.AppendFormat("   SUM(D12_SYU.SUR) AS URI_SUR, SUM(D12_SYU.ZEIOFF) AS URI_ZEIOFF ," & vbCrLf)
                sbSql.AppendFormat("   SUM(D12_SYU.ZEI) AS URI_ZEI " & vbCrLf)
                sbSql.AppendFormat("   FROM D08_JYU_SYUKKA AS D08_SYU, " & vbCrLf)
                sbSql.AppendFormat("        D12_URI_BD AS D12_SYU " & vbCrLf)
                sbSql.AppendFormat("   WHERE" & vbCrLf)
                sbSql.AppendFormat("   D08_SYU.URI_DATA_NO = D12_SYU.DATA_NO AND " & vbCrLf)
                sbSql.AppendFormat("   D08_SYU.MEI_SEQ =  D12_SYU.MEI_SEQ AND " & vbCrLf)
                sbSql.AppendFormat("   D08_SYU.KAISYA_CD = D12_SYU.KAISYA_CD AND " & vbCrLf)
                sbSql.AppendFormat("   D08_SYU.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)
                sbSql.AppendFormat("   GROUP BY D08_SYU.KAISYA_CD,D08_SYU.JDATA_NO, D08_SYU.JMEI_SEQ) AS SYUKKA ON " & vbCrLf)
                sbSql.AppendFormat("  D07.JDATA_NO = SYUKKA.JDATA_NO AND " & vbCrLf)
                sbSql.AppendFormat("  D07.JMEI_SEQ = SYUKKA.JMEI_SEQ AND " & vbCrLf)
                sbSql.AppendFormat("  D07.KAISYA_CD = SYUKKA.KAISYA_CD " & vbCrLf)
                ' The LEFT JOIN binds to D07 only; WBI01 is then joined with a comma and
                ' restricted in the WHERE clause.
                sbSql.AppendLine(" ,WBI01_SIME_YMD AS WBI01 ")
                sbSql.AppendLine("WHERE ")
                sbSql.AppendLine("   D06.KAISYA_CD = D07.KAISYA_CD AND ")
                ' Lines without a delivery date, or with SYUKKA_FL set to 1, are left out. The
                ' delivery date must equal a WBI01 DEN_YMD, so only dates already recorded in
                ' WBI01_SIME_YMD for this selection contribute.
                sbSql.AppendLine("   D07.NOUKI_YMD <> '' AND ")
                sbSql.AppendLine("   D07.SYUKKA_FL <> 1 AND ")
                sbSql.AppendLine("   D06.JDATA_NO = D07.JDATA_NO AND ")
                sbSql.AppendLine("   D06.KAISYA_CD = WBI01.KAISYA_CD AND ")
                sbSql.AppendLine("   D07.KAISYA_CD = WBI01.KAISYA_CD AND ")
                sbSql.AppendLine("   D06.SEQSK_CD = WBI01.SEQSK_CD AND ")
                sbSql.AppendLine("   D07.NOUKI_YMD = WBI01.DEN_YMD AND ")
                sbSql.AppendLine("   WBI01.DATA_KBN = '回収' AND ")
                sbSql.AppendLine("   WBI01.DEN_KBN = '受発注残' AND ")
                sbSql.AppendLine(" D06.SEQSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' AND ")
                sbSql.AppendLine(" WBI01.SEQSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' AND ")
                sbSql.AppendLine(" WBI01.SIME_YMD = '" & Replace(PI_SelData.SIME_YMD, "'", "''") & "' AND ")
                ' Besides the customer code and closing date taken from PI_SelData, the header
                ' must have GENKAKE_FL 1 and JYU_STATE 3, and the WBI01 row must belong to
                ' gstrTanmatu and the current company.
                sbSql.AppendLine(" D06.GENKAKE_FL = " & 1 & " AND ")
                sbSql.AppendLine(" D06.JYU_STATE = 3 AND ")
                sbSql.AppendLine(" WBI01.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                sbSql.AppendLine(" D06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                ' Every grouped column is fixed by the WHERE clause, so the query returns at most
                ' one row.
                sbSql.AppendLine(" GROUP BY D06.KAISYA_CD, D06.SEQSK_CD, WBI01.SIME_YMD  ")
            ElseIf PI_SelData.DATA_KBN = "支払" And PI_SelData.DEN_KBN = "受発注残" Then
                '発注残
                sbSql.AppendLine("SELECT ")
                ' The same calculation for purchase orders: D22 lines minus the purchase lines
                ' reached through D23_HTU_NYUUKA, with the subquery again grouped per order line.
                sbSql.AppendLine(" SUM(D22.ZEIOFF + D22.ZEI) - SUM(ISNULL(SYUKKA.URI_ZEIOFF,0)+ISNULL(SYUKKA.URI_ZEI,0)) AS GOKEI_KIN ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" D21_HTU_HD AS D21")
                sbSql.AppendLine(" ,D22_HTU_BD AS D22 ")
                sbSql.AppendFormat(" LEFT JOIN (SELECT D22_SYU.KAISYA_CD, " & vbCrLf)
                sbSql.AppendFormat("   D22_SYU.HDATA_NO AS HDATA_NO, D22_SYU.HMEI_SEQ AS HMEI_SEQ, " & vbCrLf)
                sbSql.AppendFormat("   SUM(D32_SYU.SUR) AS URI_SUR, SUM(D32_SYU.ZEIOFF) AS URI_ZEIOFF ," & vbCrLf)
                sbSql.AppendFormat("   SUM(D32_SYU.ZEI) AS URI_ZEI " & vbCrLf)
                sbSql.AppendFormat("   FROM D23_HTU_NYUUKA AS D22_SYU, " & vbCrLf)
                sbSql.AppendFormat("        D32_SIR_BD AS D32_SYU " & vbCrLf)
                sbSql.AppendFormat("   WHERE" & vbCrLf)
                sbSql.AppendFormat("   D22_SYU.SIR_DATA_NO = D32_SYU.DATA_NO AND " & vbCrLf)
                sbSql.AppendFormat("   D22_SYU.MEI_SEQ =  D32_SYU.MEI_SEQ AND " & vbCrLf)
                sbSql.AppendFormat("   D22_SYU.KAISYA_CD = D32_SYU.KAISYA_CD AND " & vbCrLf)
                sbSql.AppendFormat("   D22_SYU.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)
                sbSql.AppendFormat("   GROUP BY D22_SYU.KAISYA_CD,D22_SYU.HDATA_NO, D22_SYU.HMEI_SEQ) AS SYUKKA ON " & vbCrLf)
                sbSql.AppendFormat("  D22.HDATA_NO = SYUKKA.HDATA_NO AND " & vbCrLf)
                sbSql.AppendFormat("  D22.HMEI_SEQ = SYUKKA.HMEI_SEQ AND " & vbCrLf)
                sbSql.AppendFormat("  D22.KAISYA_CD = SYUKKA.KAISYA_CD " & vbCrLf)
                sbSql.AppendLine(" ,WBI01_SIME_YMD AS WBI01 ")
                sbSql.AppendLine("WHERE ")
                sbSql.AppendLine("   D21.KAISYA_CD = D22.KAISYA_CD AND ")
                sbSql.AppendLine("   D22.NOUKI_YMD <> '' AND ")
                ' NYUUKA_FL takes the place of SYUKKA_FL, and the supplier code SIHSK_CD is
                ' matched against both WBI01.SEQSK_CD and PI_SelData.SEQSK_CD.
                sbSql.AppendLine("   D22.NYUUKA_FL <> 1 AND ")
                sbSql.AppendLine("   D21.HDATA_NO = D22.HDATA_NO AND ")
                sbSql.AppendLine("   D21.KAISYA_CD = WBI01.KAISYA_CD AND ")
                sbSql.AppendLine("   D22.KAISYA_CD = WBI01.KAISYA_CD AND ")
                sbSql.AppendLine("   D21.SIHSK_CD = WBI01.SEQSK_CD AND ")
                sbSql.AppendLine("   D22.NOUKI_YMD = WBI01.DEN_YMD AND ")
                sbSql.AppendLine("   WBI01.DATA_KBN = '支払' AND ")
                sbSql.AppendLine("   WBI01.DEN_KBN = '受発注残' AND ")
                sbSql.AppendLine(" D21.SIHSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' AND ")
                sbSql.AppendLine(" WBI01.SEQSK_CD = '" & Replace(PI_SelData.SEQSK_CD, "'", "''") & "' AND ")
                sbSql.AppendLine(" WBI01.SIME_YMD = '" & Replace(PI_SelData.SIME_YMD, "'", "''") & "' AND ")
                sbSql.AppendLine(" D21.GENKAKE_FL = " & 1 & " AND ")
                ' The purchase header state filter is 2, where the customer-order side uses 3.
                sbSql.AppendLine(" D21.HTU_STATE = 2 AND ")
                sbSql.AppendLine(" WBI01.TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND ")
                sbSql.AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                sbSql.AppendLine(" GROUP BY D21.KAISYA_CD, D21.SIHSK_CD, WBI01.SIME_YMD  ")
            End If

            objData = New DataSet
            ' ExecuteAdapter fills objData, and its return code, not an exception, decides the
            ' outcome below.
            ret = gcnnMain.ExecuteAdapter(sbSql.ToString, objData, "")

            Select Case ret
                Case Com01Def.Com01Err.Ok
                    ' A NULL GOKEI_KIN, which SUM gives when nothing is summed, is reported as 15
                    ' rather than as a total of 0.
                    If IsDBNull(objData.Tables(0).Rows(0).Item("GOKEI_KIN")) Then
                        RET_CD = 15
                        GoTo ExitProc
                    End If
                ' Inv is handled the same way as a NULL total: code 15 with an empty message.
                Case Com01Def.Com01Err.Inv
                    RET_CD = 15
                    GoTo ExitProc
                ' Any other code is a read failure, and RET_CD stays -255.
                Case Else
                    PO_ErrMsg = "受注/発注データの読み込みに失敗しました。"
                    GoTo ExitProc
            End Select

            ' This is reached only for Ok with a non-NULL value. The result can be negative when
            ' the linked sales exceed the order amount.
            PO_GokeiKin = CDec(objData.Tables(0).Rows(0).Item("GOKEI_KIN"))

            RET_CD = 0

' ExitProc sits inside the Try, so each GoTo skips the success assignment and still runs the
' Finally cleanup.
ExitProc:

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            ' GetFrame(0) is this method's own frame, so the message ends with the module type and
            ' the method name.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return code already
            ' decided.
            Try
                If Not objData Is Nothing Then
                    objData.Dispose()
                    objData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RET_CD

    End Function

#End Region

#Region "在庫 集計データ作成"

    '============================================================================================
    ' [機  能] エクスポートファイル出力対象データ一覧作成処理(KENJ01)
    ' [引  數] なし
    ' [戻り値] -255:異常終了　0:正常終了
    ' [備  考] 
    '============================================================================================
    Private Function chkZai_GetZanItiranData() As Integer

        Dim ret As Integer
        Dim sErrMsg As String = ""

        Dim RET_CD As Integer = -255

        Try

            '対象期間(決算期)取得
            ret = chkZai_KikanSet(sErrMsg)
            ' chkZai_KikanSet fills m_KikanLst in ascending settlement order. The loop below
            ' depends on index 0 being the earliest period.
            If ret <> 0 Then
                GoTo ExitProc
            End If
            ' The empty-list check runs before the delete, so existing rows for the company are
            ' kept when there is nothing to build.
            If m_KikanLst.Count() < 1 Then
                sErrMsg = "出力する決算期データがありません"
                GoTo ExitProc
            End If

            '当社コードの前回データを削除する
            ret = chkZai_Delete_WBI01_ZAIKO_1(gstrKaiCd, sErrMsg)
            If ret <> 0 Then
                GoTo ExitProc
            End If

            ' The progress maximum is Count - 1 and the loop counts up once per period. In batch
            ' mode no form is touched.
            If m_IsBatch = False Then
                '処理件数を設定する
                m_frmSyori_chkZai.SetBarValue(m_KikanLst.Count() - 1, 0, 0)
            End If

            '作成したデータを一時テーブルに追加していく
            For intCou As Integer = 0 To m_KikanLst.Count() - 1 Step 1

                Dim strSETL_YMD As String
                ' The settlement date passed down is always the period's own KIKAN_TO, even when
                ' the range end is cut to m_joken.ZaiYmdTo.
                strSETL_YMD = m_KikanLst(intCou).KIKAN_TO

                Dim strZaiYmdFr As String
                Dim strZaiYmdTo As String

                ' The first period starts at the requested m_joken.ZaiYmdFr instead of its
                ' KIKAN_FROM, the last ends at m_joken.ZaiYmdTo, and a single period takes both.
                ' Example: settlements 20230331, 20240331 and 20250331 with a request of 20220101
                ' to 20241231 give the ranges 20220101-20230331, 20230401-20240331 and
                ' 20240401-20241231.
                If intCou = 0 Then
                    '前回データ以降、対象期間の最終期末までを一括して作成する
                    strZaiYmdFr = m_joken.ZaiYmdFr
                    If intCou = m_KikanLst.Count() - 1 Then
                        strZaiYmdTo = m_joken.ZaiYmdTo
                    Else
                        strZaiYmdTo = m_KikanLst(intCou).KIKAN_TO
                    End If
                Else
                    '1年度分の集計期間
                    If intCou = m_KikanLst.Count() - 1 Then
                        '対象期間の直近年度
                        strZaiYmdFr = m_KikanLst(intCou).KIKAN_FROM
                        strZaiYmdTo = m_joken.ZaiYmdTo
                    Else
                        '初年度又は直近年度以外の年度 
                        strZaiYmdFr = m_KikanLst(intCou).KIKAN_FROM
                        strZaiYmdTo = m_KikanLst(intCou).KIKAN_TO
                    End If
                End If

                '決算期毎に在庫集計データを作成する
                ret = chkZai_FncMakeWkTbl_1(strZaiYmdFr, strZaiYmdTo, strSETL_YMD, sErrMsg)
                ' Periods are built one by one in order. A failure stops the loop and leaves the
                ' rows of earlier periods in place.
                If ret <> 0 Then
                    GoTo ExitProc
                End If

                If m_IsBatch = False Then
                    '処理件数を更新する
                    m_frmSyori_chkZai.CountUp(1)

                    ' DoEvents lets the progress form process pending messages, including a Cancel
                    ' click, between periods.
                    System.Windows.Forms.Application.DoEvents()

                    ' Cancellation is checked only after a whole period has been built. It sets a
                    ' message, so it is reported like an error and returns -255.
                    If m_frmSyori_chkZai.CancelClicked = True Then
                        sErrMsg = "処理を中止しました。"
                        GoTo ExitProc
                    End If
                End If
            Next

            RET_CD = 0

ExitProc:

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod().Name
        Finally
            ' Messages from every failing step end up in sErrMsg, so this is the one place they
            ' are shown, whatever m_IsBatch is.
            If sErrMsg <> "" Then
                '画面へのエラーメッセージ表示はここで行う
                MessageBox.Show(sErrMsg, "BIデータエクスポート", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RET_CD

    End Function


    ''' <summary>
    ''' The first day of the period that ends with the settlement PI_SetlYmd: the day after the
    ''' settlement twelve months earlier. A month-end settlement steps back to that month's end:
    ''' 20250228 gives 20240301 and 20220331 gives 20210401. A day-28 settlement such as 20240228
    ''' gives 20230301.
    ''' </summary>
    Public Function KikanFromYmd(ByVal PI_SetlYmd As Date) As Date
        ' When the next day is the 1st, the settlement is a month end: step to that 1st and go
        ' back twelve months, which always lands on a 1st. Without this branch 20250228 would give
        ' 20240229, because AddMonths keeps day 28 and then one day is added.
        If PI_SetlYmd.AddDays(1).Day = 1 Then Return PI_SetlYmd.AddDays(1).AddMonths(-12)
        ' For any other day, go back twelve months and then one day forward; for example, 20240915
        ' gives 20230916.
        Return PI_SetlYmd.AddMonths(-12).AddDays(1)
    End Function

    '============================================================================================
    ' [機  能] エクスポートファイル出力対象日付設定
    '		   一年度分の在庫金額推移で、見る年度集計
    ' [引  數] PO_ErrMsg   : エラーメッセージ
    ' [戻り値] -255:異常終了　0:正常終了
    ' [備  考] 
    '============================================================================================
    Public Function chkZai_KikanSet(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim RET_CD As Integer = -255

        Dim sbSql As StringBuilder = New StringBuilder
        Dim objData As DataSet = Nothing

        Try
            If Not objData Is Nothing Then
                objData.Dispose()
                objData = Nothing
            End If
            objData = New DataSet
            sbSql.Length = 0

            ' DISTINCT gives one row per settlement date even when several C02 rows share it, and
            ' ascending order puts the earliest period first.
            sbSql.AppendFormat("SELECT DISTINCT" & vbCrLf)
            sbSql.AppendFormat(" C02.SETL_YMD AS SETL_YMD " & vbCrLf)
            sbSql.AppendFormat("FROM " & vbCrLf)
            sbSql.AppendFormat(" C02_HANB_NDO AS C02 " & vbCrLf)
            sbSql.AppendFormat("WHERE " & vbCrLf)
            '対象期間内
            sbSql.AppendFormat(" C02.TO_YMD >= '" & Replace(m_joken.ZaiYmdFr, "'", "''") & "' AND " & vbCrLf)
            sbSql.AppendFormat(" C02.FROM_YMD <= '" & Replace(m_joken.ZaiYmdTo, "'", "''") & "' AND " & vbCrLf)
            sbSql.AppendFormat(" C02.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' " & vbCrLf)
            sbSql.AppendFormat("ORDER BY C02.SETL_YMD ASC " & vbCrLf)

            ret = gcnnMain.ExecuteAdapter(sbSql.ToString, objData, "")

            ' Only a negative code counts as a read failure here.
            If ret < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                GoTo ExitProc
            End If
            ' An empty result is treated as an error, not as an empty list.
            If objData.Tables(0).Rows.Count() = 0 Then
                PO_ErrMsg = "集計結果は０件でした。"
                GoTo ExitProc
            End If

            '****************************************************************************
            Dim intCou As Integer
            Dim objRecRow As DataRow

            ' The list is cleared and m_Kikan is reallocated without Preserve, so both hold only
            ' this call's periods, indexed like the result rows.
            m_KikanLst.Clear()
            ReDim m_Kikan(CInt(objData.Tables(0).Rows.Count() - 1))

            For intCou = 0 To CInt(objData.Tables(0).Rows.Count() - 1)
                objRecRow = objData.Tables(0).Rows(intCou)

                With m_Kikan(intCou)

                    '初期化する
                    .Initialize()

                    Dim syoriYMD As String
                    Dim strDD As String
                    Dim strDDF As String
                    Dim dtDD As Date
                    Dim dtDDF As Date

                    '決算日
                    syoriYMD = Com06_99toDD(CStr(objRecRow.Item("SETL_YMD")).Trim())
                    ' The Substring calls expect at least eight characters, YYYYMMDD, from
                    ' Com06_99toDD; shorter text throws and ends in the Catch. The slashes let
                    ' CDate parse the value.
                    strDD = syoriYMD.Substring(0, 4) & "/" & syoriYMD.Substring(4, 2) & "/" & syoriYMD.Substring(6, 2)

                    '決算期間
                    dtDD = CDate(strDD)
                    dtDDF = KikanFromYmd(dtDD)
                    ' CStr formats by the current culture's short date pattern. With a yyyy/MM/dd
                    ' pattern, 2023/04/01 becomes 20230401 once the slashes are removed.
                    strDDF = CStr(dtDDF)

                    .KIKAN_FROM = strDDF.Replace("/", "")
                    ' KIKAN_TO keeps the settlement text itself, so each period ends on its
                    ' settlement day.
                    .KIKAN_TO = syoriYMD

                    m_KikanLst.Add(m_Kikan(intCou))
                End With
            Next

            RET_CD = 0

ExitProc:

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod().Name
        Finally
            Try
                If Not objData Is Nothing Then
                    objData.Dispose()
                    objData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RET_CD

    End Function




    '============================================================================================
    ' [機  能] 在庫一覧データ作成の大本（年度単位の呼び出し）
    ' [引  數] PI_KIKAN_FROM  : 処理期間開始（YYYYMMDD）
    '           PI_KIKAN_TO   : 処理期間終了（YYYYMMDD）
    '           PI_KET_YMD    : 決算日（YYYYMMDD）
    ' [戻り値] -255:NG　　0:OK
    ' [備  考]
    '============================================================================================
    Public Function chkZai_FncMakeWkTbl_1(ByVal PI_KIKAN_FROM As String _
                                       , ByVal PI_KIKAN_TO As String _
                                       , ByVal PI_KET_YMD As String _
                                       , ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer
        Dim RET_CD As Integer = -255
        Dim sbSql As StringBuilder = New StringBuilder

        ' The steps run in a fixed order, each only after the previous one returned. The calls
        ' that read up to a date take PI_KIKAN_TO or the settlement date PI_KET_YMD, ZenZanSur
        ' takes PI_KIKAN_FROM, and the KonSur and UriZeioff calls take the whole range.
        Try
            PO_ErrMsg = ""

            ' The bar maximum of 18 equals the number of progress blocks below, because the URI
            ' count and UriZeioff share one block.
            If m_IsBatch = False Then
                '進捗状況バーの最大値を設定
                m_frmSyori_chkZai.SetBarValue(18, 0, 0)
            End If

            '前世紀以前の更新日のまま残っている分を最終入荷日としてマージする
            ret = chkZai_FncMakeWk1_All(PI_KET_YMD, PO_ErrMsg)
            ' Only a negative return stops the chain, and zero or positive lets the next step run.
            ' The caller, by contrast, stops on any non-zero code.
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                ' Every progress block follows the same pattern: count up, process pending
                ' messages, then stop with a message if Cancel was pressed.
                System.Windows.Forms.Application.DoEvents()

                ' Cancelling between steps returns -255 after the earlier steps of this period
                ' have already run; nothing in this method undoes them.
                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            'WBI01_ZAIKO_1内の最終仕入日を更新
            ret = chkZai_FncMakeWk1_LsrSirYmd(PI_KIKAN_TO, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            'WBI01_ZAIKO_1内の最終仕入時のデータNo更新
            ret = chkZai_FncMakeWk1_LsrDataNo(PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            'WBI01_ZAIKO_1内の最終仕入時の行Noを更新
            ret = chkZai_FncMakeWk1_LsrLineNo(PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            'WBI01_ZAIKO_1内の最終仕入時の単価を更新
            ret = chkZai_FncMakeWk1_LsrTanka(PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '初回の最終入荷日の更新（前期末までの仕入分）
            ret = chkZai_FncMakeWk1_LastSirYmd(PI_KIKAN_TO, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '初回の最終売上日の更新（前期末のデータ）
            ret = chkZai_FncMakeWk1_LastUriYmd(PI_KIKAN_TO, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '累計データの更新（前期末までのデータ）
            ret = chkZai_FncMakeWk1_AvgRuikei(PI_KIKAN_TO, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '売上／在庫単価の更新（前期末までのデータ）
            ret = chkZai_FncMakeWk1_AvgTanka(PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '在庫単価の更新
            ret = chkZai_FncMakeWk1_ZaikoTanka(PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '期首在庫数量の更新（前期末までのデータ）
            ret = chkZai_FncMakeWk1_ZenZanSur(PI_KIKAN_FROM, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の仕入及び売上数の合計値を計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "SIR", PO_ErrMsg)
            ' KonSur is called six times, differing only in the kind code: SIR, URI, PRD_SEIHIN,
            ' PRD_BUZAI, NYUUKO and SYUKKO.
            If ret < 0 Then
                GoTo ExitProc
            End If
            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の仕入及び売上数の合計値を計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "URI", PO_ErrMsg)
            ' There is no cancel check between the URI count and UriZeioff, so the two always run
            ' together.
            If ret < 0 Then
                GoTo ExitProc
            End If
            '（売上対象数）
            ret = chkZai_FncMakeWk1_UriZeioff(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の製品生産数の計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "PRD_SEIHIN", PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の部材生産数の計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "PRD_BUZAI", PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の入荷数の計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "NYUUKO", PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '処理期間内の出荷数の計算
            ret = chkZai_FncMakeWk1_KonSur(PI_KIKAN_FROM, PI_KIKAN_TO, PI_KET_YMD, "SYUKKO", PO_ErrMsg)
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            '期末在庫数量の更新（決算日データ）
            ret = chkZai_FncMakeWk1_KonZan(PI_KET_YMD, PO_ErrMsg)
            ' KonZan runs last and receives only the settlement date.
            If ret < 0 Then
                GoTo ExitProc
            End If

            If m_IsBatch = False Then
                '処理件数を更新する
                m_frmSyori_chkZai.CountUp(0)

                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori_chkZai.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitProc
                End If
            End If

            ' 0 is returned only when all nineteen calls returned zero or more and, outside batch
            ' mode, Cancel was not pressed.
            RET_CD = 0

ExitProc:

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message is only passed back, not shown here; in this module
            ' chkZai_GetZanItiranData displays it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                  sf.GetMethod().Name
        Finally

        End Try

        Return RET_CD

    End Function

#End Region

End Module
