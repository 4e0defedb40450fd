' Builds the data for a daily sales and receipts report, one line per slip date. FncMakeWkTbl_Uri
' and FncMakeWkTbl_Nyk are called once per amount column. Each call sums sales or receipt slips
' per day, and per grouping key when paging is on, into one column of the work table
' WLU08_URI_NIKKEI, keyed by terminal and company. GetData then reads that table back, folding the
' separate column rows into one row per date, with one DataTable per key when paging.
' SetOtherValue then fills the month-day and weekday text, can insert zero rows for dates without
' slips, and appends a total row. When paging, AddKaisyaKei sums those totals into a company total
' row.
Option Strict On
Option Explicit On

Module MDL_LU08_001

    ''' <summary>
    ''' Search and layout conditions read through m_Joken by every SQL builder below; empty string
    ''' fields add no filter.
    ''' </summary>
    Public Structure Joken
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim TokskCdFr As String
        Dim TokskCdTo As String
        Dim JigyouCd As String
        Dim TikuCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim HinCd As String
        ''' <summary>
        ''' Matched as a substring against both the item name and the spec column of sales bodies
        ''' only.
        ''' </summary>
        Dim Hinmei_Like As String
        ''' <summary>
        ''' True splits output into one DataTable per grouping key; false puts every slip into one
        ''' table with a blank key.
        ''' </summary>
        Dim kaiPage As Boolean
        ''' <summary>
        ''' Chooses which header or master column becomes KEY_CD and KEY_NM in the work table; only
        ''' read when kaiPage is true.
        ''' </summary>
        Dim groupKey As enmGroupKey
        ''' <summary>
        ''' False makes GetData build the full date list and SetOtherValue insert zero rows for
        ''' dates with no slips.
        ''' </summary>
        Dim JogaiAllZero As Boolean

        ''' <summary>
        ''' Resets every condition; JogaiAllZero becomes True, so zero-amount days are left out
        ''' unless a caller clears it.
        ''' </summary>
        Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            TokskCdFr = ""
            TokskCdTo = ""
            ' The business unit filter starts as the login unit only when the global setting asks
            ' for it, otherwise it is left open.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            TikuCd = ""
            BukaCd = ""
            TanCd = ""
            HinCd = ""
            Hinmei_Like = ""
            kaiPage = False
            groupKey = enmGroupKey.none
            JogaiAllZero = True
        End Sub

    End Structure

    ''' <summary>
    ''' Grouping used for page breaks; none (0) is the value Initialize sets.
    ''' </summary>
    Enum enmGroupKey
        none = 0
        Toksk = 1
        Tiku = 2
        Buka = 3
        Tanto = 4
    End Enum

#Region "■構造体定義部　■■■"

#End Region

#Region "■定数定義部　■■■"
    '/**************************/
    ' 定数定義
    '/   */
    '/**************************/

    '2410
    '売上金額項目
    Public C_URI_URIAGE As String = "URI_URIAGE"        '売上額
    Public C_URI_HENPIN As String = "URI_HENPIN"        '返品額
    Public C_URI_NEBIKI As String = "URI_NEBIKI"        '値引額
    Public C_URI_KEIHI As String = "URI_KEIHI"          '経費額
    Public C_URI_JUN_URIAGE As String = "URI_JUN_URIAGE"        '純売上高
    Public C_URI_ZEI As String = "URI_ZEI"                      '消費税
    Public C_URI_GOKEI As String = "URI_GOKEI"          '合計

    '入金金額項目
    Public C_NYK_GENKIN As String = "NYK_GENKIN"            '現金
    Public C_NYK_KOGITTE As String = "NYK_KOGITTE"          '小切手
    Public C_NYK_FURIKOMI As String = "NYK_FURIKOMI"        '振込
    Public C_NYK_TEGATA As String = "NYK_TEGATA"            '手形
    Public C_NYK_TESURYO As String = "NYK_TESURYO"          '手数料
    Public C_NYK_NEBIKI As String = "NYK_NEBIKI"            '値引き
    Public C_NYK_SOSAI_NADO As String = "NYK_SOSAI_NADO"    '相殺など
    Public C_NYK_GOKEI As String = "NYK_GOKEI"              '合計

    ''' <summary>
    ''' Column names shared by the work table, the GetData SELECT, the total rows and MakeNewRow.
    ''' Each entry must also be a valid PI_DataType, because the insert methods use that value as
    ''' the target column name.
    ''' </summary>
    Public m_uriCol() As String = {C_URI_URIAGE, C_URI_HENPIN, C_URI_NEBIKI, C_URI_KEIHI, C_URI_JUN_URIAGE, C_URI_ZEI, C_URI_GOKEI}
    Public m_nykCol() As String = {C_NYK_GENKIN, C_NYK_KOGITTE, C_NYK_FURIKOMI, C_NYK_TEGATA, C_NYK_TESURYO, C_NYK_NEBIKI, C_NYK_SOSAI_NADO, C_NYK_GOKEI}

#End Region

#Region "■変数定義部　■■■"
    '/**************************/
    ' 変数定義
    '/   */
    '/**************************/
    Private m_AllYmd As New List(Of String)     '伝票データの有無関係なく対象期間の全日付

#End Region

#Region "■関数定義部　■■■"
    '/**************************/
    ' 関数定義
    '/   */
    '/**************************/
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success or when there is no data, and -255 with PO_ErrMsg set on failure or
        ' cancel. Callers must therefore check PO_ds for tables and rows, since a return of 0 does
        ' not mean rows were found.
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder

        Const THIS_METHOD_NAME As String = "GetData()"      '2451 add

        ' Any Exit Function below leaves this failure code in place.
        GetData = -255

        Try
            PO_ErrMsg = ""

            ' The day list must exist before SetOtherValue, because AddZeroRow walks m_AllYmd.
            If m_Joken.JogaiAllZero = False Then
                '2356 del.add
                If FncMakeDayList(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            ' Paging path: first list the distinct keys for this terminal and company, then load
            ' each key's days separately.
            If m_Joken.kaiPage Then
                '改ページキーごとに取得
                sql.Length = 0
                sql.Append("SELECT DISTINCT KEY_CD, KEY_NM FROM WLU08_URI_NIKKEI ")
                sql.Append("WHERE ")
                sql.Append(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
                sql.Append(" ORDER BY KEY_CD")

                Dim ds As New DataSet
                If gcnnMain.ExecuteAdapter(sql.ToString, ds, "") < 0 Then
                    PO_ErrMsg = "売上入金日計表データの改ページキー読み込みに失敗しました"
                    Exit Function
                End If

                ' No keys means no rows at all, so PO_ds is left without tables and 0 is returned.
                If ds.Tables(0).Rows.Count = 0 Then
                    GetData = 0
                    Exit Function
                End If

                ' Each key taken here came from a work row, so each table loaded for it has at
                ' least one row. AddZeroRow reads Rows(0) and AddKaisyaKei reads the last row, and
                ' both rely on that.
                For j As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Dim keycd As String = ds.Tables(0).Rows(j)("KEY_CD").ToString.Trim
                    Dim KeyNm As String = ds.Tables(0).Rows(j)("KEY_NM").ToString.Trim

                    ' The key code and name are passed as the third argument. The loop below then
                    ' treats PO_ds.Tables as one table per key, in KEY_CD order.
                    If gcnnMain.ExecuteAdapter(MakeSql_GetData(keycd, KeyNm), PO_ds, keycd & " " & KeyNm) < 0 Then
                        PO_ErrMsg = "売上入金日計表データの読み込みに失敗しました（改ページキー有り）"
                        Exit Function
                    End If

                Next
                ds.Dispose()

                'その他項目追加
                m_frmSyori.SetBarValue(PO_ds.Tables.Count - 1, 0, 0)
                ' Each table gets its own date text, zero rows and total row before the company
                ' total is built, because AddKaisyaKei sums each table's last row.
                For k As Integer = 0 To PO_ds.Tables.Count - 1
                    If SetOtherValue(PO_ds.Tables(k), PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    'メッセージ
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '会社計行の追加---------------------------------------------------------------------------
                If AddKaisyaKei(PO_ds, PO_ErrMsg) < 0 Then
                    ' A failure in AddKaisyaKei keeps the -255 result, and its message is already
                    ' in PO_ErrMsg.
                    Exit Function
                End If

            Else
                'データ取得
                If gcnnMain.ExecuteAdapter(MakeSql_GetData(), PO_ds, "") < 0 Then
                    PO_ErrMsg = "売上入金日計表データの読み込みに失敗しました"
                    Exit Function
                End If
                ' Returning before SetOtherValue means an empty table gets no total row.
                If PO_ds.Tables(0).Rows.Count = 0 Then
                    GetData = 0
                    Exit Function
                End If
                ' The non-paging query yields a single table, so Tables.Count - 1 is 0 here.
                m_frmSyori.SetBarValue(PO_ds.Tables.Count - 1, 0, 0)
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Function
                End If

                'メッセージ
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            ' Reached only after every table was processed without cancel or error.
            GetData = 0

        Catch exp As Exception
            ' Frame 0 of a new trace is the method running this Catch, so its class and name are
            ' added to the message.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf +
                                stkTrace.GetMethod().ReflectedType.ToString + vbCrLf +
                                stkTrace.GetMethod().Name
        End Try

    End Function
    ''' <summary>
    ''' Builds the read-back query. It sums every amount column per YMD, so the separate rows that
    ''' each insert call wrote for the same day merge into one line. MD and YOUBI come back as empty
    ''' placeholders that SetOtherValue fills.
    ''' </summary>
    Private Function MakeSql_GetData(Optional ByVal PI_KeyCd As String = "", Optional ByVal PI_KeyNm As String = "") As String
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder

        Const THIS_METHOD_NAME As String = "MakeSql_GetData()"      '2451 add

        sql.Length = 0
        sql.Append("SELECT ")

        ' The key is returned as a constant literal, because the query groups only by YMD; quotes
        ' are doubled so names containing apostrophes stay valid SQL.
        sql.Append(" '" & PI_KeyCd.Replace("'", "''") & "' AS KEY_CD,")
        sql.Append(" '" & PI_KeyNm.Replace("'", "''") & "' AS KEY_NM,")

        ' Every column name is followed by a comma, so the plain YMD column appended next closes
        ' the list correctly.
        For idx As Integer = 0 To m_uriCol.Length - 1
            sql.Append(" SUM(" & m_uriCol(idx) & ") AS " & m_uriCol(idx) & ", ")
        Next

        For idx As Integer = 0 To m_nykCol.Length - 1
            sql.Append(" SUM(" & m_nykCol(idx) & ") AS " & m_nykCol(idx) & ", ")
        Next

        sql.Append(" YMD, '' AS MD, '' AS YOUBI ")

        sql.Append("FROM WLU08_URI_NIKKEI ")
        sql.Append("WHERE ")
        ' An empty key means the whole terminal and company set is read; the non-paging path uses
        ' that.
        If PI_KeyCd <> "" Then
            sql.Append(" KEY_CD = '" & PI_KeyCd.Replace("'", "''") & "' AND ")
        End If
        sql.Append(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
        ' Ordering by YMD is required, since AddZeroRow assumes ascending dates.
        sql.Append(" GROUP BY YMD ")
        sql.Append(" ORDER BY YMD ")

        MakeSql_GetData = sql.ToString
    End Function

#Region "ワーク作成"
    '売上
    Public Function FncMakeWkTbl_Uri(ByVal PI_DataType As String, ByRef PO_ErrMsg As String) As Integer

        ' Inserts one amount column of sales sums per slip date, and per key when paging, for the
        ' current terminal and company; returns 0 or -255 with PO_ErrMsg.
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder

        Const THIS_METHOD_NAME As String = "FncMakeWkTbl_Uri()"      '2451 add

        FncMakeWkTbl_Uri = -255

        Try
            PO_ErrMsg = ""
            sql.Length = 0
            sql.AppendLine("INSERT INTO WLU08_URI_NIKKEI ")
            ' PI_DataType is used directly as the target column, so it must be one of the m_uriCol
            ' names.
            sql.AppendLine(" ( TANID, KAISYA_CD, KEY_CD, KEY_NM, YMD, " & PI_DataType & " ) ")
            sql.AppendLine("SELECT ")
            sql.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")

            ' The key expression chosen here must match the join added below and the GROUP BY
            ' branch further down, or the SQL refers to an alias that is not there.
            If m_Joken.kaiPage Then
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        sql.AppendLine(" H.TOKSK_CD AS KEY_CD, " &
                                       "IsNull(TK.TOKSK_RM, '') AS KEY_NM, ")

                    Case enmGroupKey.Tiku
                        sql.AppendLine(" H.TIKU_CD AS KEY_CD, " &
                                       "IsNull(TI.TIKU_NM, '') AS KEY_NM, ")

                    Case enmGroupKey.Buka
                        sql.AppendLine(" H.BUKA_CD AS KEY_CD, " &
                                       "IsNull(BK.BUKA_RM, '') AS KEY_NM, ")

                    Case enmGroupKey.Tanto
                        sql.AppendLine(" H.TAN_CD AS KEY_CD, " &
                                       "IsNull(TN.TAN_RM, '') AS KEY_NM, ")
                End Select

            Else
                ' Without paging, every row shares a one-space key and an empty name, so GetData's
                ' unfiltered read groups them all together.
                sql.AppendLine(" ' ' AS KEY_CD, '' AS KEY_NM, ")
            End If
            sql.AppendLine(" H.DEN_YMD, ")

            ' Tax sums the bulk tax column, total sums the taxed-off amount plus the bulk tax, and
            ' every other type sums only the taxed-off amount.
            Select Case PI_DataType
                Case C_URI_ZEI
                    sql.AppendLine(" SUM(B.IKKATUZEI) ")

                Case C_URI_GOKEI
                    sql.AppendLine(" SUM(B.ZEIOFF + B.IKKATUZEI) ")

                Case Else
                    sql.AppendLine(" SUM(B.ZEIOFF) ")

            End Select

            sql.AppendLine("FROM ")
            sql.AppendLine(" D11_URI_HD AS H ")
            sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON  ")
            sql.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

            ' A master join is added for the grouping key even when paging is off. It is a LEFT
            ' JOIN, so slips whose code has no master row still count, with an empty name.
            Select Case m_Joken.groupKey
                Case enmGroupKey.Toksk
                    sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON  ")
                    sql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

                Case enmGroupKey.Tiku
                    sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON  ")
                    sql.AppendLine(" TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

                Case enmGroupKey.Buka
                    sql.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
                    sql.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

                Case enmGroupKey.Tanto
                    sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                    sql.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
            End Select

            sql.AppendLine(" WHERE ")
            ' Only slips with KEIJO_FL = 1 are summed.
            sql.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
            ' Every WHERE fragment ends in AND, and the company condition below ends the chain.
            ' For example, tax has no slip-type fragment, so the clause goes straight from the
            ' flag to the date and code filters.
            sql.AppendLine(MakeDenkuSql_Uri(PI_DataType))
            sql.Append(SubCreateSQL_WHERE("売上"))
            sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")   'add 2426

            ' When paging, each group fragment ends with a comma so H.DEN_YMD can follow; without
            ' paging, only the date is grouped.
            sql.Append(" GROUP BY ")
            If m_Joken.kaiPage Then
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        sql.Append(" H.TOKSK_CD, TK.TOKSK_RM,")
                    Case enmGroupKey.Tiku
                        sql.Append(" H.TIKU_CD, TI.TIKU_NM,")
                    Case enmGroupKey.Buka
                        sql.Append(" H.BUKA_CD, BK.BUKA_RM,")
                    Case enmGroupKey.Tanto
                        sql.Append(" H.TAN_CD, TN.TAN_RM, ")
                End Select
            End If
            sql.AppendLine(" H.DEN_YMD ")

            ' The second argument to RunSql is passed as 0; a negative result is treated as
            ' failure.
            If gcnnMain.RunSql(sql.ToString, 0) < 0 Then
                PO_ErrMsg = "売上データのワーク追加に失敗しました (" & PI_DataType & ")"
                Exit Function
            End If

            FncMakeWkTbl_Uri = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf + _
                        stkTrace.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stkTrace.GetMethod().Name
        End Try

    End Function
    '伝票区分の指定の準備
    Private Function MakeDenkuSql_Uri(ByVal PI_DataType As String) As String
        ' Turns a sales amount column into its slip-type filter. Each of the first four columns
        ' takes one code from each of the 51x, 52x and 53x series, and the net sales column takes
        ' all twelve.
        Dim ret As String = ""

        Const THIS_METHOD_NAME As String = "MakeDenkuSql_Uri()"      '2451 add

        Select Case PI_DataType
            Case C_URI_URIAGE
                ret = ret & " (B.DENKU_CD = '510' OR "         '売上
                ret = ret & "  B.DENKU_CD = '520' OR "       '割引
                ret = ret & "  B.DENKU_CD = '530') "         '出荷品
            Case C_URI_HENPIN
                ret = ret & " (B.DENKU_CD = '511' OR "  '返品
                ret = ret & "  B.DENKU_CD = '521' OR "    '割引返品
                ret = ret & "  B.DENKU_CD = '531')"   '出荷品返品
            Case C_URI_NEBIKI
                ret = ret & " (B.DENKU_CD = '512' OR "     '値引き
                ret = ret & "  B.DENKU_CD = '522' OR "    '割引き割引
                ret = ret & "  B.DENKU_CD = '532')"     '出荷品値引
            Case C_URI_KEIHI
                ret = ret & " (B.DENKU_CD = '513' OR "
                ret = ret & "  B.DENKU_CD = '523' OR "
                ret = ret & "  B.DENKU_CD = '533')"
            Case C_URI_JUN_URIAGE
                ret = ret & " (B.DENKU_CD = '510' OR "         '売上
                ret = ret & "  B.DENKU_CD = '520' OR "       '割引
                ret = ret & "  B.DENKU_CD = '530' OR "      '出荷品
                ret = ret & "  B.DENKU_CD = '511' OR "  '返品
                ret = ret & "  B.DENKU_CD = '521' OR "    '割引返品
                ret = ret & "  B.DENKU_CD = '531' OR "   '出荷品返品
                ret = ret & "  B.DENKU_CD = '512' OR "    '値引き
                ret = ret & "  B.DENKU_CD = '522' OR "    '割引き割引
                ret = ret & "  B.DENKU_CD = '532' OR " '出荷品値引
                ret = ret & "  B.DENKU_CD = '513' OR "
                ret = ret & "  B.DENKU_CD = '523' OR "
                ret = ret & "  B.DENKU_CD = '533') "
            ' Tax and total get no slip-type filter, so every body row of a recorded slip counts
            ' toward them.
            Case C_URI_ZEI
            Case C_URI_GOKEI

        End Select

        ' AND is added only when there is a condition, so the caller's chain stays valid either
        ' way.
        If ret = "" Then
            MakeDenkuSql_Uri = ret
        Else
            MakeDenkuSql_Uri = ret & " AND "
        End If
    End Function

    '入金
    Public Function FncMakeWkTbl_Nyk(ByVal PI_DataType As String, ByRef PO_ErrMsg As String) As Integer

        ' Receipt version of FncMakeWkTbl_Uri. It sums B.KIN per date and key into the PI_DataType
        ' column, which must be one of the m_nykCol names.
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder

        Const THIS_METHOD_NAME As String = "FncMakeWkTbl_Nyk()"      '2451 add

        FncMakeWkTbl_Nyk = -255

        Try
            PO_ErrMsg = ""
            sql.Length = 0
            sql.AppendLine("INSERT INTO WLU08_URI_NIKKEI ")
            sql.AppendLine(" ( TANID, KAISYA_CD, KEY_CD, KEY_NM, YMD, " & PI_DataType & " ) ")
            sql.AppendLine("SELECT ")
            sql.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")

            If m_Joken.kaiPage Then
                Select Case m_Joken.groupKey
                    Case enmGroupKey.Toksk
                        sql.AppendLine(" H.TOKSK_CD AS KEY_CD, " &
                                        "IsNull(TK.TOKSK_RM, '') AS KEY_NM, ")

                    Case enmGroupKey.Tiku
                        ' For receipts the area comes from the customer master row joined as TK,
                        ' not from the header. That keeps the SELECT, the GROUP BY and the area
                        ' filter in SubCreateSQL_WHERE consistent.
                        sql.AppendLine(" TK.TIKU_CD AS KEY_CD, " &
                                        "IsNull(TI.TIKU_NM, '') AS KEY_NM, ")

                    Case enmGroupKey.Buka
                        sql.AppendLine(" H.BUKA_CD AS KEY_CD, " &
                                       "IsNull(BK.BUKA_RM, '') AS KEY_NM, ")

                    Case enmGroupKey.Tanto
                        sql.AppendLine(" H.TAN_CD AS KEY_CD, " &
                                       "IsNull(TN.TAN_RM, '') AS KEY_NM, ")
                End Select

            Else
                sql.AppendLine(" ' ' AS KEY_CD, '' AS KEY_NM, ")
            End If
            sql.AppendLine(" H.DEN_YMD, ")

            ' Receipts have one amount column, so every data type sums the same field and differs
            ' only by the slip-type filter.
            sql.AppendLine(" SUM(B.KIN) ")

            sql.AppendLine("FROM ")
            sql.AppendLine(" D71_NYUKN_HD AS H ")
            sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON  ")
            sql.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
            ' Inner join, so body rows whose slip type is not in the C06_DENKU master for this
            ' company are left out.
            sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON  ")
            sql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
            ' The customer master is always joined here, which is why the Toksk and Tiku cases
            ' need no extra join below. Slips whose customer is missing from the master are
            ' dropped.
            sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON  ")
            sql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

            ' The Toksk case is handled by the TK join above, so only area, department and person
            ' masters are added here.
            Select Case m_Joken.groupKey
                Case enmGroupKey.Tiku
                    sql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON  ")
                    sql.AppendLine(" TI.TIKU_CD = TK.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

                Case enmGroupKey.Buka
                    sql.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
                    sql.AppendLine(" BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426

                Case enmGroupKey.Tanto
                    sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                    sql.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'") 'add 2426
            End Select

            sql.AppendLine(" WHERE ")

            ' NYK_GOKEI has no case in MakeDenkuSql_Nyk, so the total column sums every slip type
            ' that passes the joins.
            sql.AppendLine(MakeDenkuSql_Nyk(PI_DataType))

            ' The receipt flag makes the area filter use TK.TIKU_CD and leaves out item filters,
            ' since receipt bodies have no item columns.
            sql.AppendLine(SubCreateSQL_WHERE("入金"))
            sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")   'add 2426

            sql.Append(" GROUP BY ")
                If m_Joken.kaiPage Then
                    Select Case m_Joken.groupKey
                        Case enmGroupKey.Toksk
                            sql.Append(" H.TOKSK_CD, TK.TOKSK_RM,")

                        Case enmGroupKey.Tiku
                            sql.Append(" TK.TIKU_CD, TI.TIKU_NM,")

                        Case enmGroupKey.Buka
                            sql.Append(" H.BUKA_CD, BK.BUKA_RM,")

                        Case enmGroupKey.Tanto
                            sql.Append(" H.TAN_CD , TN.TAN_RM,")
                    End Select
                End If
            sql.AppendLine(" H.DEN_YMD ")

            If gcnnMain.RunSql(sql.ToString, 0) < 0 Then
                PO_ErrMsg = "入金データのワーク追加に失敗しました (" & PI_DataType & ")"
                Exit Function
            End If

            FncMakeWkTbl_Nyk = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf + _
                        stkTrace.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stkTrace.GetMethod().Name
        End Try

    End Function
    '伝票区分の指定の準備
    Private Function MakeDenkuSql_Nyk(ByVal PI_DataType As String) As String
        ' Maps each receipt amount column to its slip-type codes. Any other value, such as the
        ' total column, returns an empty string, so no slip-type filter is applied.
        Dim ret As String = ""

        Const THIS_METHOD_NAME As String = "MakeDenkuSql_Nyk()"      '2451 add

        Select Case PI_DataType
            Case C_NYK_GENKIN
                ret = ret & " (B.DENKU_CD = '612' OR "         '現金
                ret = ret & "  B.DENKU_CD = '682' ) "
            Case C_NYK_KOGITTE
                ret = ret & " (B.DENKU_CD = '613' OR "       '小切手
                ret = ret & "  B.DENKU_CD = '683') "
            Case C_NYK_FURIKOMI
                ret = ret & " (B.DENKU_CD = '610' OR "        '振込
                ret = ret & "  B.DENKU_CD = '61W' OR "
                ret = ret & "  B.DENKU_CD = '61X' OR "
                ret = ret & "  B.DENKU_CD = '680')"
            Case C_NYK_TEGATA
                ret = ret & " (B.DENKU_CD = '614' OR "       '手形
                ret = ret & "  B.DENKU_CD = '61D' OR "
                ret = ret & "  B.DENKU_CD = '61F' OR "
                ret = ret & "  B.DENKU_CD = '684')"
            Case C_NYK_TESURYO
                ret = ret & " (B.DENKU_CD = '611' OR "        '手数料
                ret = ret & "  B.DENKU_CD = '681') "
            Case C_NYK_NEBIKI
                ret = ret & " (B.DENKU_CD = '617' OR "         '値引き
                ret = ret & "  B.DENKU_CD = '61Y' OR "
                ret = ret & "  B.DENKU_CD = '61Z' OR "
                ret = ret & "  B.DENKU_CD = '687') "
            Case C_NYK_SOSAI_NADO
                ret = ret & " (B.DENKU_CD = '618' OR "     '相殺
                ret = ret & "  B.DENKU_CD = '689' OR "
                ret = ret & "  B.DENKU_CD = '61A' OR "
                ret = ret & "  B.DENKU_CD = '61B' OR "
                ret = ret & "  B.DENKU_CD = '660') "
        End Select

        ' Same rule as the sales version: AND is added only when a condition exists.
        If ret = "" Then
            MakeDenkuSql_Nyk = ret
        Else
            MakeDenkuSql_Nyk = ret & " AND "
        End If
    End Function

    ''' <summary>
    ''' Builds the shared filter from m_Joken. Each condition is added only when its field is not
    ''' blank after trimming, and each ends in AND, so the caller must append a final condition.
    ''' Values have embedded quotes doubled.
    ''' </summary>
    Private Function SubCreateSQL_WHERE(ByVal PI_Type As String) As String
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder

        Const THIS_METHOD_NAME As String = "SubCreateSQL_WHERE()"      '2451 add

        sql.Length = 0
        With m_Joken
            ' Date and customer bounds compare as strings. Each bound is inclusive, and either one
            ' may be left open.
            If .DenYmdFr.Trim <> "" Then
                sql.AppendLine(" H.DEN_YMD >= '" & .DenYmdFr.Replace("'", "''") & "' AND ")
            End If
            If .DenYmdTo.Trim <> "" Then
                sql.AppendLine(" H.DEN_YMD <= '" & .DenYmdTo.Replace("'", "''") & "' AND ")
            End If
            If .JigyouCd.Trim <> "" Then
                sql.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' AND ")
            End If
            If .BukaCd.Trim <> "" Then
                sql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
            End If
            If .TanCd.Trim <> "" Then
                sql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
            End If
            '得意先（From--To)
            If .TokskCdFr.Trim <> "" Then
                sql.AppendLine(" H.TOKSK_CD >= '" & .TokskCdFr.Replace("'", "''") & "' AND ")
            End If
            If .TokskCdTo.Trim <> "" Then
                sql.AppendLine(" H.TOKSK_CD <= '" & .TokskCdTo.Replace("'", "''") & "' AND ")
            End If

            ' Sales filter area by the slip header, while receipts filter by the customer master's
            ' area.
            If PI_Type = "売上" Then
                If .TikuCd.Trim <> "" Then
                    sql.AppendLine(" H.TIKU_CD = '" & .TikuCd.Replace("'", "''") & "' AND ")
                End If
            Else
                If .TikuCd.Trim <> "" Then
                    sql.AppendLine(" TK.TIKU_CD = '" & .TikuCd.Replace("'", "''") & "' AND ")
                End If
            End If

            ' Item code and name filters apply only to sales, whose body table B carries item
            ' columns.
            If PI_Type = "売上" Then
                If .HinCd.Trim <> "" Then
                    sql.AppendLine(" B.HIN_CD = '" & .HinCd.Replace("'", "''") & "' AND ")
                End If
                If .Hinmei_Like.Trim <> "" Then
                    sql.AppendLine(" (B.HIN_NM1 LIKE '%" & Com06_ForSql(.Hinmei_Like.Trim, False) & "%'  OR " & _
                                   "B.KIKAKU LIKE '%" & Com06_ForSql(.Hinmei_Like.Trim, False) & "%') AND　")
                End If
            End If
        End With

        SubCreateSQL_WHERE = sql.ToString
    End Function

    '合計行やゼロ取得日の追加
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer

        ' Prepares one table for printing. It can insert zero rows for missing dates, fills the
        ' month-day and weekday text for each row, and appends a total row. Returns 0, or -255 on
        ' error or cancel.
        Const THIS_METHOD_NAME As String = "SetOtherValue()"      '2451 add

        SetOtherValue = -255

        Try
            PO_ErrMsg = ""

            ' Zero rows are inserted before the loop, so they also get MD and YOUBI and add 0 to
            ' the totals.
            If m_Joken.JogaiAllZero = False Then
                'ゼロ取得日に新規行追加
                If AddZeroRow(PO_dt, PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            '合計行作成
            Dim dr_goukei As DataRow = MakeNewRow("", "合計", PO_dt)
            ' The total row is built first but attached only after the loop. That keeps it out of
            ' its own sum, and makes it the last row, which AddKaisyaKei reads.
            m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, 0)
            For idx As Integer = 0 To PO_dt.Rows.Count - 1
                Dim dr As DataRow = PO_dt.Rows(idx)
                '月・曜日セット
                dr.Item("MD") = Com06_DayFmt(dr.Item("YMD").ToString).Substring(5)
                ' With Sunday as the first day, Weekday returns 1 for Sunday through 7 for
                ' Saturday, matching the cases below.
                Select Case Weekday(Com06_ToDate(dr.Item("YMD").ToString, DATESTR_TYPE.YMD), FirstDayOfWeek.Sunday)
                    Case 1
                        dr.Item("YOUBI") = "(日)"
                    Case 2
                        dr.Item("YOUBI") = "(月)"
                    Case 3
                        dr.Item("YOUBI") = "(火)"
                    Case 4
                        dr.Item("YOUBI") = "(水)"
                    Case 5
                        dr.Item("YOUBI") = "(木)"
                    Case 6
                        dr.Item("YOUBI") = "(金)"
                    Case 7
                        dr.Item("YOUBI") = "(土)"
                End Select

                ' Each day's amounts are added into the total row as Decimal, one column at a
                ' time.
                For idx_col As Integer = 0 To m_uriCol.Length - 1
                    Dim colName As String = m_uriCol(idx_col)
                    dr_goukei.Item(colName) = CDec(dr_goukei.Item(colName)) + CDec(dr.Item(colName))
                Next

                For idx_col As Integer = 0 To m_nykCol.Length - 1
                    Dim colName As String = m_nykCol(idx_col)
                    dr_goukei.Item(colName) = CDec(dr_goukei.Item(colName)) + CDec(dr.Item(colName))
                Next

                ' Each row yields to the message loop so the cancel button on the progress form
                ' can be seen.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            '合計行追加
            PO_dt.Rows.InsertAt(dr_goukei, PO_dt.Rows.Count)

            SetOtherValue = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf +
                                stkTrace.GetMethod().ReflectedType.ToString + vbCrLf +
                                stkTrace.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Creates a detached row in PO_dt's schema with empty key text, every amount column set to 0,
    ''' and the given YMD and MD. The caller decides where to add it.
    ''' </summary>
    Private Function MakeNewRow(ByVal PI_YmdStr As String, ByVal PI_MdStr As String, ByRef PO_dt As DataTable) As DataRow
        Dim ret As DataRow = PO_dt.NewRow

        Const THIS_METHOD_NAME As String = "MakeNewRow()"      '2451 add

        ' Amount columns start at 0 so that the total rows can use CDec on them directly.
        ret.Item("KEY_CD") = ""
        ret.Item("KEY_NM") = ""
        ret.Item("YMD") = PI_YmdStr
        ret.Item("MD") = PI_MdStr
        ret.Item("YOUBI") = ""

        For idx_col As Integer = 0 To m_uriCol.Length - 1
            ret.Item(m_uriCol(idx_col)) = 0
        Next

        For idx_col As Integer = 0 To m_nykCol.Length - 1
            ret.Item(m_nykCol(idx_col)) = 0
        Next

        MakeNewRow = ret
    End Function

    '伝票無し日付行の追加（0円）
    Private Function AddZeroRow(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Walks the full date list and the table's rows backwards together, inserting a zero row
        ' for each listed date that has no data row. This relies on both lists being in ascending
        ' yyyyMMdd order.
        Dim idx_ymd As Integer = 0
        Dim dr As DataRow
        Dim keyCd As String
        Dim keynm As String
        Const THIS_METHOD_NAME As String = "AddZeroRow()"      '2451 add

        AddZeroRow = -255

        Try
            PO_ErrMsg = ""
            ' The first row's key is copied onto rows that are put ahead of all data. This assumes
            ' the table has at least one row, which GetData ensures.
            keyCd = PO_dt.Rows(0).Item("KEY_CD").ToString
            keynm = PO_dt.Rows(0).Item("KEY_NM").ToString
            ' Starts at the last data row, with the latest date.
            idx_ymd = PO_dt.Rows.Count - 1

            ' For example, with listed days D1, D2, D3 and D4 and data rows D2 and D4: D4 matches,
            ' D3 is inserted after D2, D2 matches, and D1 is inserted at index 0, giving four
            ' rows.
            For idx As Integer = m_AllYmd.Count - 1 To 0 Step -1
                ' Every data row has been matched, so any earlier listed dates go to the front.
                ' Inserting in descending order at index 0 leaves them ascending.
                If idx_ymd = -1 Then
                    '「対象の年月日」より前の年月日の行を追加

                    dr = MakeNewRow(m_AllYmd(idx), "", PO_dt)
                    dr.Item("KEY_CD") = keyCd
                    dr.Item("KEY_NM") = keynm
                    PO_dt.Rows.InsertAt(dr, 0)

                ElseIf PO_dt.Rows(idx_ymd).Item("YMD").ToString < m_AllYmd(idx) Then
                    '読み込んだデータの行より前で年月日が飛んでいる場合に行を追加

                    dr = MakeNewRow(m_AllYmd(idx), "", PO_dt)
                    ' The data row is earlier than the listed date, so that date is missing.
                    ' Inserting after idx_ymd shifts no index at or below it, so the same row is
                    ' compared with the next earlier date.
                    PO_dt.Rows.InsertAt(dr, idx_ymd + 1)

                Else
                    ' The dates are equal, so this row is matched and the scan moves to the row
                    ' before it.
                    idx_ymd = idx_ymd - 1
                End If
            Next

            AddZeroRow = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf +
                                stkTrace.GetMethod().ReflectedType.ToString + vbCrLf +
                                stkTrace.GetMethod().Name
        End Try

    End Function

    '年月日一覧の作成
    Public Function FncMakeDayList(ByRef PO_ErrMsg As String) As Integer
        ' Fills m_AllYmd with every date from DenYmdFr to DenYmdTo inclusive, in ascending order.
        ' If the start is after the end, the list stays empty and no zero rows are added.
        Dim maxCount As Long = 0

        Const THIS_METHOD_NAME As String = "FncMakeDayList()"      '2451 add

        FncMakeDayList = -255

        Try
            PO_ErrMsg = ""
            m_AllYmd.Clear()

            ' The day difference only sets the progress bar's maximum; the loop below decides the
            ' list itself.
            maxCount = DateDiff("d", Com06_ToDate(m_Joken.DenYmdFr, DATESTR_TYPE.YMD), Com06_ToDate(m_Joken.DenYmdTo, DATESTR_TYPE.YMD), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            m_frmSyori.SetBarValue(CInt(maxCount), 0, 0)

            Dim w_ToDay As Date = Com06_ToDate(m_Joken.DenYmdTo, DATESTR_TYPE.YMD)
            Dim w_FromDay As Date = Com06_ToDate(m_Joken.DenYmdFr, DATESTR_TYPE.YMD)
            Do While w_FromDay <= w_ToDay
                ' The invariant culture gives fixed eight-digit text, which AddZeroRow compares as
                ' strings with YMD, so string order equals date order.
                m_AllYmd.Add(w_FromDay.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                w_FromDay = w_FromDay.AddDays(1)
            Loop

            FncMakeDayList = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf +
                                stkTrace.GetMethod().ReflectedType.ToString + vbCrLf +
                                stkTrace.GetMethod().Name
        End Try

    End Function

    '会社計の行追加-----------------------------------------------------------------------------2444
    Private Function AddKaisyaKei(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Adds the company total row to the last table by summing every table's last row, which
        ' SetOtherValue made that table's total row.
        Dim drKaisya As DataRow

        Const THIS_METHOD_NAME As String = "AddKaisyaKei()"      '2451 add

        AddKaisyaKei = -255

        Try
            PO_ErrMsg = ""

            '「会社計」の行追加
            drKaisya = MakeNewRow("", "会社計", PO_ds.Tables(PO_ds.Tables.Count - 1))

            ' The new row is not attached until after this loop, so reading each table's last row
            ' never picks up the company row itself.
            For i As Integer = 0 To PO_ds.Tables.Count - 1

                ' Each table is assumed to end with its 合計 row; the last table's own total is
                ' included as well.
                Dim drGoukei As DataRow = PO_ds.Tables(i).Rows(PO_ds.Tables(i).Rows.Count - 1)

                For idx_col As Integer = 0 To m_uriCol.Length - 1
                    Dim colName As String = m_uriCol(idx_col)
                    drKaisya.Item(colName) = CDec(drKaisya.Item(colName)) + CDec(drGoukei.Item(colName))
                Next

                For idx_col As Integer = 0 To m_nykCol.Length - 1
                    Dim colName As String = m_nykCol(idx_col)
                    drKaisya.Item(colName) = CDec(drKaisya.Item(colName)) + CDec(drGoukei.Item(colName))
                Next

            Next

            ' Adding the row to the last table puts the company total at the very end of the
            ' printed output.
            PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Add(drKaisya)

            AddKaisyaKei = 0

        Catch exp As Exception
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message + vbCrLf + vbCrLf +
                        stkTrace.GetMethod().ReflectedType.ToString + vbCrLf +
                        stkTrace.GetMethod().Name
        End Try

    End Function

#End Region

#End Region

End Module
