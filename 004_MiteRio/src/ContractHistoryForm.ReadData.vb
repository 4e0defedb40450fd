' Loads the change history of one contract into m_Rireki so the form can step through it, and
' resets the display before a new lookup. ValidateInput reads the log snapshots from
' DR45_KYK_HD_LOG in maintenance-date order, then appends the current D45_KYK_HD record tagged
' LOG_FL 0, so the list runs oldest to newest. Each header read also loads its body rows and adds
' their amounts to the header totals. ErrCheck_QuickDsp reads the current record first and falls
' back to log rows flagged 4 only when that record is absent. The readers only ever append, so
' HensuuClear_On_DataInput must run before a new lookup, and each reports 0 ok, 15 no rows or -255
' failure, with a ByRef message.
Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

#Region "メンバー変数"
#End Region

#Region "クリア"

    ''' <summary>
    ''' 項目クリア (表示クリア)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()
        ' Errors are collected here and shown in Finally, so a failure during the reset becomes
        ' one warning dialog instead of propagating to the caller.
        Dim WW_ErrMsg As String = ""                ' エラーMSG

        Try
            '*** 初期入力時
            ' スプレッドの表示クリア
            Me.spd1_Main.RowCount = 0
            ' Every read method only appends to m_Rireki, so without this clear a second lookup
            ' would stack its entries after those of the previous contract.
            Me.m_Rireki.Clear()
            Me.m_nRirekiPos = 0

            ' Controlの表示クリア(ラベルは表示クリア)
            Me.lblRirekiPos.Text = ""                       ' ログ行番表示
            Me.lblRirekiCnt.Text = ""                       ' ログ行数表示
            Me.InputManLabel.Text = ""                      ' 入力者
            Me.MaintDateLabel.Text = ""                     ' 更新年月日
            Me.lblLogFl.Text = ""                           ' 履歴区分
            Me.MaintProgramLabel.Text = ""                  ' 更新プログラムID
            Me.MaintPcLabel.Text = ""                       ' 更新端末名

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that builds it, so the message adds this
            ' class and method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            WW_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                          + sf.GetMethod().ReflectedType.ToString + vbNewLine _
                                          + sf.GetMethod().Name
        Finally
            ' An empty message means the Try block finished without an exception.
            If Not (WW_ErrMsg = "") Then
                MessageBox.Show(WW_ErrMsg, "契約更新履歴照会",
                                         MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "エラーチェック"

    ''' <summary>
    ''' エラーチェック 契約No
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラー時フォーカスコントロール</param>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0:エラーなし 0以外:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function ValidateInput(ByRef PO_FocusCtl As Control,
                                   ByRef PO_ErrMsg As String) As Integer

        ' -255 is the result for every early Exit Function and for exceptions; only the full
        ' success path sets 0.
        ValidateInput = -255

        Try
            '***** 初期処理
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '***** 契約Noチェック
            If ContractNoBox.Text.Trim = "" Then

                ' エラーの場合はフォーカス設定してエラーMSGを返す
                PO_FocusCtl = ContractNoBox
                PO_ErrMsg = "契約Noを入力して下さい。"
                Exit Function
            End If

            ' DB接続して、データ読込
            Dim res As Integer
            ' The lookup key is m_nDataNo; the box text is only checked for being blank. Log rows
            ' are read before the current record so that m_Rireki ends oldest to newest with the
            ' current record last. A 15 (no log rows) is not negative and carries on.
            res = Read_DR45_KYK_HD_LOG(Me.m_nDataNo, PO_ErrMsg, False)
            If (res < 0) Then
                ' DB接続エラーの場合はフォーカス設定してエラーMSGを返す
                PO_FocusCtl = Me.ContractNoBox
                Exit Function

            Else
                ' Appends the current record with LOG_FL 0. A 15 here (no current record) also
                ' carries on, leaving only log entries in the list.
                res = Read_D45_KYK_HD(Me.m_nDataNo, PO_ErrMsg)
                If (res < 0) Then
                    ' DB接続エラーの場合はフォーカス設定してエラーMSGを返す
                    PO_FocusCtl = Me.ContractNoBox
                    Exit Function
                Else
                    ' チェック (データチェック)
                    If Me.m_Rireki.Count = 0 Then

                        ' エラーの場合はフォーカス設定してエラーMSGを返す
                        PO_FocusCtl = ContractNoBox
                        ' Reached only when neither read found a header row, since each adds one
                        ' entry per header row it finds.
                        PO_ErrMsg = "入力された伝票Noは存在しません。"
                        Exit Function
                    End If

                    ' LOG_FL 0 on the last entry means the current record was appended, and Count
                    ' > 1 guarantees a log entry before it to compare with. Example: 3 log rows
                    ' plus the current record give Count 4, so indexes 3 and 2 are compared.
                    If (m_Rireki.Count > 1 AndAlso m_Rireki(m_Rireki.Count - 1).LOG_FL = 0) Then
                        ' 最新行と直前のログ行を比較して、一致していたら削除
                        res = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                        ' 50 means the two differ and both stay; 0 means they match, so a current
                        ' record that only repeats the newest snapshot is dropped instead of
                        ' showing as an extra step. Any other value leaves with -255.
                        Select Case res
                            Case 50
                                ' 変更あり 何もしない
                            Case 0
                                ' 変更なしならばログ行削除
                                m_Rireki.RemoveAt(m_Rireki.Count - 1)
                            Case Else
                                ' エラー
                                PO_FocusCtl = ContractNoBox
                                Exit Function
                        End Select
                    End If

                    ' Display starts at the newest entry: with 3 entries the position is 2.
                    Me.m_nRirekiPos = Me.m_Rireki.Count - 1
                    ValidateInput = 0
                End If

            End If


        Catch ex As Exception
            ' The exception text goes back through PO_ErrMsg and the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                                + sf.GetMethod().ReflectedType().ToString() + vbNewLine _
                                                + sf.GetMethod().Name()
        End Try

    End Function

    ''' <summary>
    ''' Checks a contract for quick display. It returns 0 when the current record, or failing that a
    ''' log row flagged 4, was loaded into m_Rireki, and -255 with PO_ErrMsg set otherwise.
    ''' </summary>
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer

        ErrCheck_QuickDsp = -255

        Try
            '***** 初期処理
            PO_ErrMsg = ""

            '***** データ読込
            Dim res As Integer = Read_D45_KYK_HD(m_nDataNo, PO_ErrMsg)
            ' 0 means the current record was appended, and the log table is not read at all in
            ' that case.
            If (res = 0) Then
                ' ok!! (念のため)
            ElseIf (res = 15) Then
                ' With no current record, only log rows flagged 4 are loaded, so a contract whose
                ' history has no such row is reported as missing.
                res = Read_DR45_KYK_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                If (res = 0) Then
                    ' OK!! (抹消区分「4」のみならOK)
                ElseIf (res = 15) Then
                    ' エラー：指定された伝票はデータが存在しません
                    PO_ErrMsg = "指定された契約伝票は存在しません。" & vbCrLf &
                                "（契約データヘッダ　データNo[" & m_nDataNo & "]）"
                    ' The message includes the data number that was searched.
                    Exit Function

                Else
                    ' エラー：DBエラー
                    Exit Function
                End If

            Else
                ' エラー：DBエラー
                Exit Function
            End If

            ' Position 0 is the first entry of m_Rireki; when the list was cleared beforehand,
            ' that is the current record or the oldest flagged snapshot by MNT_YMD.
            Me.m_nRirekiPos = 0

            '***** 終了処理
            ErrCheck_QuickDsp = 0         ' 正常終了
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                                + sf.GetMethod().ReflectedType().ToString() + vbNewLine _
                                                + sf.GetMethod().Name()
        End Try

    End Function
#End Region

#Region "データ操作"


#Region "データ読込/スキーマ読込"

    ''' <summary>
    ''' DB読込 契約データヘッダ (指定データの履歴を履歴テーブルから取得)
    ''' </summary>
    ''' <param name="PI_DataNo">[IN]検索する契約データ番号</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーMSG</param>
    ''' <param name="PI_DelOnly">[IN]抹消区分のデータの取得に絞る</param>
    ''' <returns>0:正常 15:該当データなし</returns>
    ''' <remarks></remarks>
    Private Function Read_DR45_KYK_HD_LOG(PI_DataNo As Integer,
                                          ByRef PO_ErrMsg As String,
                                          Optional PI_DelOnly As Boolean = False) As Integer
        ' Stays -255 on a DB failure, an exception or a failed body read; 15 and 0 are set
        ' explicitly.
        Dim result As Integer = -255
        Dim res As Com01Def.Com01Err
        Dim WW_Sql As New System.Text.StringBuilder
        Dim dsFroSql As DataSet = Nothing
        Dim WW_Hd As ContractHeader = New ContractHeader

        Try
            PO_ErrMsg = ""

            'DR45_KYK_HD_LOG 契約データヘッダログファイル　読込

            ' SELECT
            WW_Sql.Length = 0
            ' The lookup columns use LEFT JOIN with ISNULL, so a log row is kept even when its
            ' staff, office, estimate line, tax or district master row is missing. The names then
            ' default to '' and MIT_LINE_NO to 0.
            WW_Sql.AppendLine("SELECT ")

            ' 契約データヘッダログファイル DR45_KYK_HD_LOG
            WW_Sql.AppendLine(" H.*, ")

            ' D02見積ボディ (見積行項目参照の場合、)
            WW_Sql.AppendLine(" ISNULL(MB.LINE_NO, 0) AS MIT_LINE_NO, ")

            ' M01課税Hd (課税表表示用)
            WW_Sql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")

            ' M27地区マスタ (地区表示用)
            WW_Sql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")

            ' 担当者マスタ (担当者表示用)
            WW_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            WW_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            ' INPMAN_RM comes from a second join of M29_TANTO on the input person code, separate
            ' from TAN_RM, which uses the staff code.
            WW_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

            ' FROM
            WW_Sql.AppendLine("FROM ")
            ' 契約データヘッダ
            WW_Sql.AppendLine(" DR45_KYK_HD_LOG AS H ")

            ' 担当者マスタ
            WW_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            WW_Sql.AppendLine("   TN.TAN_CD = H.TAN_CD AND ")
            ' Every master join is also limited to company code gstrKaiCd, except the tax master
            ' join, which matches on the tax code alone.
            WW_Sql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 事業所マスタ
            WW_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            WW_Sql.AppendLine("   JG.JIGYOU_CD = H.JIGYOU_CD AND ")
            WW_Sql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 担当者マスタ
            WW_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            WW_Sql.AppendLine("   TN2.TAN_CD = H.INPMAN AND ")
            WW_Sql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 見積ボディ
            WW_Sql.AppendLine(" LEFT JOIN D02_MIT_BD AS MB ON ")
            WW_Sql.AppendLine("   MB.MDATA_NO = H.MDATA_NO AND ")
            WW_Sql.AppendLine("   MB.MMEI_SEQ = H.MMEI_SEQ AND ")
            WW_Sql.AppendLine("   MB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 課税マスタ（表示用課税種別）
            WW_Sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            WW_Sql.AppendLine("   KH.KAZEI = H.KAZEI_CD ")

            ' 地区マスタ
            WW_Sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            WW_Sql.AppendLine("   TI.TIKU_CD = H.TIKU_CD AND ")
            WW_Sql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' WHERE　契約データNo
            WW_Sql.AppendLine("WHERE ")
            ' Each WHERE line ends in AND and the company condition comes last, so the optional
            ' LOG_FL line fits in between.
            WW_Sql.AppendLine(" H.DATA_NO = " & PI_DataNo & " AND ")
            ' ErrCheck_QuickDsp sets this flag when the current record is gone, so only log rows
            ' flagged 4 are returned.
            If (PI_DelOnly) Then
                ' 抹消区分のみに絞る
                WW_Sql.AppendLine(" H.LOG_FL = " & 4 & " AND ")
            End If
            WW_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' ORDER 再現性のため
            WW_Sql.AppendLine("ORDER BY ")
            ' Ascending MNT_YMD puts the oldest entries first; ValidateInput relies on this when
            ' it treats the last entry as the newest.
            WW_Sql.AppendLine(" H.MNT_YMD ")  ' 更新年月日順 (あくまで再現性のため)

            '結果受け皿(ヘッダ)
            dsFroSql = New DataSet

            ' 契約データヘッダログ 読込SQL実行
            res = gcnnMain.ExecuteAdapter(WW_Sql.ToString, dsFroSql, "")
            ' Com01Err.Inv is treated as no rows and becomes 15 with no message. Any other
            ' non-zero code returns -255 with a message.
            If (res <> 0) Then
                If (res = Com01Def.Com01Err.Inv) Then
                    ' エラー：伝票Noに紐づくログが存在しない(もしくは抹消区分なし)
                    result = 15
                    Return result

                Else
                    ' エラー：DB読み込みに失敗しました
                    PO_ErrMsg = "契約履歴データヘッダの読み込みに失敗しました。"
                    Return result
                End If

            End If

            ' 見つかった場合 ログデータからのデータ移送
            For i As Integer = 0 To dsFroSql.Tables(0).Rows.Count - 1
                ' ヘッダー行の取得 (一件)
                Call SetToStructHd(dsFroSql.Tables(0).Rows(i), WW_Hd)

                ' ヘッダーの明細を読込
                If (Read_DR46_KYK_BD_LOG(WW_Hd, PO_ErrMsg) < 0) Then
                    ' A negative body result aborts with -255 and the body's message, and headers
                    ' added for earlier rows stay in m_Rireki. A 15 (no body rows) is not
                    ' negative, so the header is still added with an empty body list.
                    Return result
                End If

                ' リストへの追加
                Me.m_Rireki.Add(WW_Hd)
            Next

            result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                          + sf.GetMethod().ReflectedType.ToString + vbNewLine _
                                          + sf.GetMethod().Name
        Finally
            ' Disposing in Finally frees the DataSet on every exit path, including the early
            ' Returns. An exception from Dispose is swallowed so it cannot replace the result.
            Try
                If dsFroSql IsNot Nothing Then
                    dsFroSql.Dispose()
                    dsFroSql = Nothing
                End If
            Catch ex As Exception
                '後始末処理はfatalerrにしない
            End Try
        End Try
        Return result

    End Function

    ''' <summary>
    ''' DB読込 契約履歴データボディ (一件)
    ''' </summary>
    ''' <param name="P_OneHd">[IN]契約ごとのDB検索条件(KEY)・契約データヘッダ情報</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーMSG</param>
    ''' <returns>0:正常 15:該当データなし</returns>
    ''' <remarks></remarks>
    Private Function Read_DR46_KYK_BD_LOG(ByRef P_OneHd As ContractHeader,
                                          ByRef PO_ErrMsg As String) As Integer
        ' The same -255, 15, 0 result scheme as the header reads.
        Dim result As Integer = -255
        Dim res As Com01Def.Com01Err
        Dim WW_Sql As New System.Text.StringBuilder
        Dim dsFroSql As DataSet = Nothing
        Dim WW_Bd As ContractBody = New ContractBody

        Try
            PO_ErrMsg = ""

            WW_Sql.Length = 0
            ' URI_DEN_NO is the smallest sales slip number in D11_URI_HD with the same contract
            ' data number, line sequence and company, as text, or '' when there is none. SOUKO_RM
            ' is '' when no warehouse master row matches.
            WW_Sql.AppendLine("SELECT ")

            ' 契約データボデイ
            WW_Sql.AppendLine(" B.* ")

            ' M50_SOUKO 倉庫マスタ
            WW_Sql.AppendLine(" , ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM ")
            ' D11_URI_HD 売上伝票ヘッダ（この明細から作った売上伝票No）
            WW_Sql.AppendLine(" , ISNULL((SELECT CONVERT(varchar, MIN(UH.DEN_NO)) FROM D11_URI_HD AS UH WHERE UH.KYK_DATA_NO = B.DATA_NO AND UH.KYK_MEI_SEQ = B.MEI_SEQ AND UH.KAISYA_CD = B.KAISYA_CD), '') AS URI_DEN_NO ")

            ' FROM
            WW_Sql.AppendLine("FROM ")
            ' 契約データボディ
            WW_Sql.AppendLine(" DR46_KYK_BD_LOG AS B ")

            ' 倉庫マスタ
            WW_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            WW_Sql.AppendLine("   SO.SOUKO_CD = B.SOUKO_CD AND ")
            WW_Sql.AppendLine("   SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            '契約データNo・更新年月日・会社CD指定
            WW_Sql.AppendLine("WHERE ")
            ' Matching on DATA_NO, MNT_YMD and KAISYA_CD gives each log header only the lines
            ' saved with it at the same maintenance time.
            WW_Sql.AppendLine(" B.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            WW_Sql.AppendLine(" B.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND ")
            WW_Sql.AppendLine(" B.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")

            ' 行番でソート
            WW_Sql.AppendLine("ORDER BY ")
            ' Sorting by LINE_NO keeps Bd in line order.
            WW_Sql.AppendLine(" B.LINE_NO ")

            '結果受け皿
            dsFroSql = New DataSet

            res = gcnnMain.ExecuteAdapter(WW_Sql.ToString, dsFroSql, "")
            If (res <> 0) Then
                ' Inv becomes 15 with no message; the header caller treats that as success with no
                ' lines.
                If (res = Com01Def.Com01Err.Inv) Then
                    ' エラー：ヘッダーNoに紐づくボディが存在しない
                    result = 15
                    Return result

                Else
                    ' エラー：DB読み込みに失敗しました
                    PO_ErrMsg = "契約履歴データボディの読み込みに失敗しました。"
                    Return result
                End If

            End If

            ' 見つかった場合 ログデータからのデータ移送
            For i As Integer = 0 To dsFroSql.Tables(0).Rows.Count - 1

                ' 明細行の取得 (一件)
                Call SetToStructBd(dsFroSql.Tables(0).Rows(i), WW_Bd)

                ' ヘッダーの合計に加算
                P_OneHd.GokeiKin += WW_Bd.YOTEI_KIN              ' 合計金額
                ' The totals grow from whatever SetToStructHd put in them. Example: lines with
                ' YOTEI_KIN 1000 and 2500 raise GokeiKin by 3500, and GokeiGenka sums
                ' YOTEI_GEN_ZEIOFF in the same way.
                P_OneHd.GokeiGenka += WW_Bd.YOTEI_GEN_ZEIOFF     ' 合計原価

                ' リストへの追加
                P_OneHd.Bd.Add(WW_Bd)
            Next

            result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                          + sf.GetMethod().ReflectedType.ToString + vbNewLine _
                                          + sf.GetMethod().Name
        Finally
            Try
                If dsFroSql IsNot Nothing Then
                    dsFroSql.Dispose()
                    dsFroSql = Nothing
                End If
            Catch ex As Exception
                '後始末処理はfatalerrにしない
            End Try
        End Try
        Return result

    End Function

    ''' <summary>
    ''' DB読込 契約データヘッダ (一件)
    ''' </summary>
    ''' <param name="PI_DataNo">[IN]検索する契約データ番号</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーMSG</param>
    ''' <returns>0:正常 15:該当データなし</returns>
    ''' <remarks></remarks>
    Private Function Read_D45_KYK_HD(PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Reads the current contract header; the result scheme matches the log reader.
        Dim result As Integer = -255
        Dim res As Com01Def.Com01Err
        Dim WW_Sql As New System.Text.StringBuilder
        Dim dsFroSql As DataSet = Nothing
        Dim WW_Hd As ContractHeader = New ContractHeader

        Try
            PO_ErrMsg = ""

            '***** 契約データヘッダ

            ' SELECT
            WW_Sql.Length = 0
            ' The constant 0 AS LOG_FL tags the current record, so ValidateInput can tell it apart
            ' from log entries, which carry their own LOG_FL. The joins and lookup columns repeat
            ' the log query, so SetToStructHd can fill both kinds of header.
            WW_Sql.AppendLine("SELECT ")

            ' 契約データヘッダ
            WW_Sql.AppendLine(" H.*, ")
            ' 履歴区分 (現在データは0)
            WW_Sql.AppendLine(" 0 AS LOG_FL, ")

            ' D02見積ボディ (見積行項目参照の場合、)
            WW_Sql.AppendLine(" ISNULL(MB.LINE_NO, 0) AS MIT_LINE_NO, ")

            ' M01課税Hd (課税表表示用)
            WW_Sql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")

            ' M27地区マスタ (地区表示用)
            WW_Sql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")

            ' 担当者マスタ (担当者表示用)
            WW_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            WW_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            WW_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

            ' FROM
            WW_Sql.AppendLine("FROM ")
            ' 契約データヘッダ
            WW_Sql.AppendLine(" D45_KYK_HD AS H ")

            ' 担当者マスタ
            WW_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            WW_Sql.AppendLine("   TN.TAN_CD = H.TAN_CD AND ")
            WW_Sql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 事業所マスタ
            WW_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            WW_Sql.AppendLine("   JG.JIGYOU_CD = H.JIGYOU_CD AND ")
            WW_Sql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 担当者マスタ
            WW_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            WW_Sql.AppendLine("   TN2.TAN_CD = H.INPMAN AND ")
            WW_Sql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 見積ボディ
            WW_Sql.AppendLine(" LEFT JOIN D02_MIT_BD AS MB ON ")
            WW_Sql.AppendLine("   MB.MDATA_NO = H.MDATA_NO AND ")
            WW_Sql.AppendLine("   MB.MMEI_SEQ = H.MMEI_SEQ AND ")
            WW_Sql.AppendLine("   MB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 課税マスタ（表示用課税種別）
            WW_Sql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            WW_Sql.AppendLine("   KH.KAZEI = H.KAZEI_CD ")

            ' 地区マスタ
            WW_Sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            WW_Sql.AppendLine("   TI.TIKU_CD = H.TIKU_CD AND ")
            WW_Sql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' WHERE　契約データNo
            WW_Sql.AppendLine("WHERE ")
            WW_Sql.AppendLine(" H.DATA_NO = " & PI_DataNo & " AND ")
            ' There is no ORDER BY here, because only the first returned row is used.
            WW_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            '結果受け皿(ヘッダ)
            dsFroSql = New DataSet

            ' 契約データヘッダ 読込SQL実行
            res = gcnnMain.ExecuteAdapter(WW_Sql.ToString, dsFroSql, "")
            If (res <> 0) Then
                If (res = Com01Def.Com01Err.Inv) Then
                    ' エラー：DBに存在しない
                    result = 15
                    ' With no rows, GoTo Exit_P skips the parse and Add and leaves result 15;
                    ' Finally still disposes the DataSet.
                    GoTo Exit_P
                Else
                    ' DB読み込みに失敗しました
                    PO_ErrMsg = "契約データヘッダの読み込みに失敗しました。"
                    Return result
                End If

            End If

            ' ヘッダー行の取得 (一件)
            Call SetToStructHd(dsFroSql.Tables(0).Rows(0), WW_Hd)

            'データ読込 (ボディ) 契約データボディ
            If (Read_D46_KYK_BD(WW_Hd, PO_ErrMsg) < 0) Then
                ' Only Rows(0) is converted. A negative body result returns -255 before the header
                ' is added, while 15 adds it without lines.
                Return result
            End If

            ' リストへの追加
            Me.m_Rireki.Add(WW_Hd)

            ' Reached only after the header has been appended to m_Rireki.
            result = 0

            '終了
Exit_P:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                          + sf.GetMethod().ReflectedType.ToString + vbNewLine _
                                          + sf.GetMethod().Name
        Finally
            Try
                If dsFroSql IsNot Nothing Then
                    dsFroSql.Dispose()
                    dsFroSql = Nothing
                End If
            Catch ex As Exception
                '後始末処理はfatalerrにしない
            End Try
        End Try
        Return result

    End Function

    ''' <summary>
    ''' DB読込 契約データボディ
    ''' </summary>
    ''' <param name="P_OneHd">[IN]契約ごとのDB検索条件(KEY)・契約データヘッダ情報</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーMSG</param>
    ''' <returns>0:正常 15:該当データなし</returns>
    ''' <remarks></remarks>
    Private Function Read_D46_KYK_BD(ByRef P_OneHd As ContractHeader,
                                        ByRef PO_ErrMsg As String) As Integer
        ' The result scheme is the same as in the log body reader.
        Dim result As Integer = -255
        Dim res As Com01Def.Com01Err
        Dim WW_Sql As New System.Text.StringBuilder
        Dim dsFroSql As DataSet = Nothing
        Dim WW_Bd As ContractBody = New ContractBody

        Try
            PO_ErrMsg = ""

            '***** 契約データボデイ

            WW_Sql.Length = 0
            WW_Sql.AppendLine("SELECT ")

            ' 契約データボデイ
            WW_Sql.AppendLine(" B.* ")

            ' M50_SOUKO 倉庫マスタ
            WW_Sql.AppendLine(" , ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM ")
            ' D11_URI_HD 売上伝票ヘッダ（この明細から作った売上伝票No）
            WW_Sql.AppendLine(" , ISNULL((SELECT CONVERT(varchar, MIN(UH.DEN_NO)) FROM D11_URI_HD AS UH WHERE UH.KYK_DATA_NO = B.DATA_NO AND UH.KYK_MEI_SEQ = B.MEI_SEQ AND UH.KAISYA_CD = B.KAISYA_CD), '') AS URI_DEN_NO ")

            ' FROM
            WW_Sql.AppendLine("FROM ")
            ' 契約データボデイ
            WW_Sql.AppendLine(" D46_KYK_BD AS B ")

            ' 倉庫マスタ
            WW_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            WW_Sql.AppendLine("   SO.SOUKO_CD = B.SOUKO_CD AND ")
            WW_Sql.AppendLine("   SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            '契約データNo 指定
            WW_Sql.AppendLine("WHERE ")
            ' Unlike the log body read, there is no MNT_YMD condition: every current line of the
            ' contract belongs to the single current header.
            WW_Sql.AppendLine(" B.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            WW_Sql.AppendLine(" B.KAISYA_CD = '" & P_OneHd.KAISYA_CD & "' ")

            ' 行番でソート
            WW_Sql.AppendLine("ORDER BY ")
            WW_Sql.AppendLine(" B.LINE_NO ")

            '結果受け皿
            dsFroSql = New DataSet

            res = gcnnMain.ExecuteAdapter(WW_Sql.ToString, dsFroSql, "")
            If (res <> 0) Then
                If (res = Com01Def.Com01Err.Inv) Then
                    ' エラー：ヘッダーNoに紐づくボディが存在しない
                    result = 15
                    ' Inv becomes 15 with no message, and the caller still adds the header with an
                    ' empty body list.
                    Return result

                Else
                    ' エラー：DB読み込みに失敗しました
                    PO_ErrMsg = "契約データボディの読み込みに失敗しました。"
                    Return result
                End If

            End If

            'データ読込( ボディ行一件づつデータ取得)
            For i As Integer = 0 To dsFroSql.Tables(0).Rows.Count - 1

                ' 明細行の取得 (一件)
                Call SetToStructBd(dsFroSql.Tables(0).Rows(i), WW_Bd)

                ' ヘッダーの合計に加算
                P_OneHd.GokeiKin += WW_Bd.YOTEI_KIN              ' 合計金額
                ' The totals are computed exactly as in the log body read, so current and logged
                ' headers can be compared on the same basis.
                P_OneHd.GokeiGenka += WW_Bd.YOTEI_GEN_ZEIOFF     ' 合計原価

                ' リストへの追加
                P_OneHd.Bd.Add(WW_Bd)
            Next

            result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine _
                                          + sf.GetMethod().ReflectedType.ToString + vbNewLine _
                                          + sf.GetMethod().Name
        Finally
            Try
                If dsFroSql IsNot Nothing Then
                    dsFroSql.Dispose()
                    dsFroSql = Nothing
                End If
            Catch ex As Exception
                '後始末処理はfatalerrにしない
            End Try
        End Try
        ' -255 here means a DB failure or an exception, with PO_ErrMsg set by the failing step.
        Return result

    End Function

#End Region


#End Region

End Class
