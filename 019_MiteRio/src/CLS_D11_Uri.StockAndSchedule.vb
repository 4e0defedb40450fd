' Keeps the tables derived from one sale (DATA_NO) of one company in step by building SQL text and
' running it: it rebuilds the R31_SOUKO_HIN rows, clears R14_URINYUKNMAE rows, adds or removes
' R13_KAISYU_YOTEI rows, counts uses on M33_NOUNYUSAKI and looks up M53_SOUKO_HIN. Every string
' value goes through SqlText before it is placed in a quoted literal, and every statement runs
' through m_Com01.RunSql, except the lookup, which uses FK01.gcnnMain.ExecuteAdapter. All methods
' share one result rule: the function value starts at -255 and becomes 0 only when the statement
' reports Com01Err.Ok, while PO_ErrMsg is cleared on entry and filled whenever -255 is left.
' Delete_R31_SOUKO_HIN and Insert_R31_SOUKO_HIN work on the same class '5' rows, so a rebuild runs
' the delete first. None of these methods opens or commits a transaction itself.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal, and turns
    ''' Nothing into an empty string so concatenation never fails on it; e.g. O'Neil becomes
    ''' O''Neil, which the server reads back as O'Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Removes the R14_URINYUKNMAE rows of one sale. PI_IsIkkatuZei chooses which rows count:
    ''' either the class '9' / DENKU_CD '992' rows, or the class '5' rows together with the DENKU_CD
    ''' 961, 971 and 981 rows.
    ''' </summary>
    Private Function Delete_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                        ByVal PI_IsIkkatuZei As Boolean, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        ' Assigning to the function name sets the value returned by Exit Function or by falling
        ' out of the Catch, so every path except Return 0 reports -255.
        Delete_R14_URINYUKNMAE = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R14_URINYUKNMAE "
            strSQL = strSQL & "WHERE "

            ' Each fragment ends in AND, and the company condition closes the chain, so conditions
            ' can be added between them without fixing up the joins.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "

            ' Only one of the two row sets is deleted per call. Both are still scoped to this
            ' DATA_NO and company by the surrounding conditions.
            If PI_IsIkkatuZei = True Then
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '992' AND "
            Else
                ' The outer parentheses are needed. AND binds tighter than OR, so without them the
                ' DENKU_CD test would escape the DATA_NO and company conditions and match rows of
                ' every sale.
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If

            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                ' A lock failure gets its own message so the user knows another terminal holds the
                ' rows; any other non-Ok code gets the general update-failure message. Both name
                ' the sale number.
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf _
                            & "(得意先売上入金前受累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                Else
                    PO_ErrMsg = "得意先売上入金前受累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf _
                            & "(得意先売上入金前受累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, so the message ends with
            ' this class's type and this method's name after the exception text. The return value
            ' stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the warehouse/item totals for one sale in a single INSERT ... SELECT. It sums the
    ''' sale's body lines per warehouse, item and DENKU_CD, applies the C06 signs, and stamps the
    ''' rows with PI_MntYmd and the input user.
    ''' </summary>
    Private Function Insert_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                          ByVal PI_MntYmd As String, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Insert_R31_SOUKO_HIN = -255

        Try
            PO_ErrMsg = ""
            sbSQL.Length = 0

            ' INSERT ... SELECT matches columns by position, not by name, so this list and the
            ' SELECT list below must stay in the same order and count.
            sbSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            sbSQL.AppendLine(" KAISYA_CD, ")                                  '会社コード
            sbSQL.AppendLine(" SOUKO_CD, ")                                   '倉庫コード
            sbSQL.AppendLine(" HIN_CD, ")                                     '品番
            sbSQL.AppendLine(" DEN_YMD, ")                                    '伝票日付
            sbSQL.AppendLine(" INOUT_YMD, ")                                  '出入荷日
            sbSQL.AppendLine(" DEN_BNR_CD, ")                                 '伝票分類コード
            sbSQL.AppendLine(" DATA_NO, ")                                    'データ№
            sbSQL.AppendLine(" DENKU_CD, ")                                   '伝票区分
            sbSQL.AppendLine(" SUR, ")                                        '数量
            sbSQL.AppendLine(" JUR, ")                                        '重量
            sbSQL.AppendLine(" ZEIOFF, ")                                     '税抜金額
            sbSQL.AppendLine(" TRK_YMD, ")                                    '登録日付
            sbSQL.AppendLine(" MNT_YMD, ")                                    '更新日付
            sbSQL.AppendLine(" INPMAN ")                                      '入力担当者
            sbSQL.AppendLine(") ")

            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" D11.KAISYA_CD, ")                              '会社コード
            sbSQL.AppendLine(" D12.SOUKO_CD, ")                               '倉庫コード
            sbSQL.AppendLine(" D12.HIN_CD, ")                                 '品番
            sbSQL.AppendLine(" D11.DEN_YMD, ")                                '伝票日付
            ' A blank (or all-space) HAIT_YMD falls back to DEN_YMD. For example, HAIT_YMD '
            ' ' with DEN_YMD '20240110' gives INOUT_YMD '20240110'.
            sbSQL.AppendLine(" (CASE RTRIM(D11.HAIT_YMD) ")
            sbSQL.AppendLine("   WHEN '' THEN D11.DEN_YMD ")
            sbSQL.AppendLine("   ELSE D11.HAIT_YMD ")
            sbSQL.AppendLine("  END) AS INOUT_YMD, ")                         '出入荷日
            ' Every row of a sale is written with class '5', the class that
            ' Delete_R31_SOUKO_HIN removes before the rows are rebuilt.
            sbSQL.AppendLine(" '5' AS DEN_BNR_CD, ")                          '伝票分類コード
            sbSQL.AppendLine(" D11.DATA_NO, ")                                'データ№
            sbSQL.AppendLine(" D12.DENKU_CD, ")                               '伝票区分
            ' Both C06 signs multiply the summed quantity and weight. For example, a SUM of 10
            ' with SUR_FUGO 1 and ZAIK_FUGO -1 is stored as -10, so the row's direction comes from
            ' DENKU_CD and not from the body values.
            sbSQL.AppendLine(" (SUM(D12.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")                                       '数量
            sbSQL.AppendLine(" (SUM(D12.JUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS JUR, ")                                       '重量
            ' When TAX_PROC_FL is 2, each line's recalculated cost is divided by 1 + ZEIRIT / 100
            ' before summing, so lines with different tax rates are each reduced by their own
            ' rate. Any other flag sums the cost as is. The C06 signs apply in both cases.
            sbSQL.AppendLine(" (CASE D11.TAX_PROC_FL ")                       '税込額処理区分
            sbSQL.AppendLine("   WHEN " & 2 & " THEN (SUM(D12.RECALC_GENKA / (1 + (D12.ZEIRIT / 100))) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")
            sbSQL.AppendLine("   ELSE (SUM(D12.RECALC_GENKA) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")
            sbSQL.AppendLine("  END) AS ZEIOFF, ")                            '税抜き金額
            ' TRK_YMD and MNT_YMD get the same date because every row here is freshly inserted.
            sbSQL.AppendLine(" '" & SqlText(PI_MntYmd) & "' AS TRK_YMD, ")             '登録日付
            sbSQL.AppendLine(" '" & SqlText(PI_MntYmd) & "' AS MNT_YMD, ")             '更新日付
            sbSQL.AppendLine(" '" & SqlText(FK01.gstrInpMan) & "' AS INPMAN ")         '入力担当者

            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D11_URI_HD AS D11 ")
            ' The derived table recomputes each body line's cost from quantity times unit cost,
            ' not from the stored GENKA, and it is named D12 so the outer query reads it like the
            ' body table.
            sbSQL.AppendLine(" INNER JOIN ( ")
            sbSQL.AppendLine("")
            sbSQL.AppendLine("/* ↓ 端数処理前の原価を再計算した売上ボディの結果セット ↓ */ ")
            sbSQL.AppendLine("SELECT")
            sbSQL.AppendLine(" D12.KAISYA_CD, D12.DATA_NO, D12.SOUKO_CD, D12.HIN_CD, D12.DENKU_CD, ")
            sbSQL.AppendLine(" D12.SUR, D12.JUR, D12.ZEIRIT, ")
            sbSQL.AppendLine(" (CASE ")
            ' The stored GENKA is used only when the product cannot be formed. For example, SUR 3
            ' and GENTANKA 250 give 750, while SUR 0 or GENTANKA 0 keeps GENKA.
            sbSQL.AppendLine("   WHEN ((D12.SUR = 0) OR (D12.GENTANKA = 0)) THEN D12.GENKA ")
            sbSQL.AppendLine("   ELSE (D12.SUR * D12.GENTANKA) ")
            sbSQL.AppendLine("  END) AS RECALC_GENKA ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D12_URI_BD AS D12 ")
            sbSQL.AppendLine("WHERE ")
            ' Filtering by sale and company inside the derived table limits the recalculation to
            ' this sale's lines before the joins.
            sbSQL.AppendLine(" D12.DATA_NO = " & PI_DataNo & " AND ")
            sbSQL.AppendLine(" D12.KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")
            sbSQL.AppendLine("/* ↑ 端数処理前の原価を再計算した売上ボディの結果セット ↑ */ ")
            sbSQL.AppendLine("")
            sbSQL.AppendLine(" ) AS D12 ON ")
            sbSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            sbSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
            ' Both joins are inner joins, so a body line whose DENKU_CD has no C06_DENKU row, or
            ' whose HIN_CD has no M52_HIN row, adds nothing to the totals.
            sbSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            sbSQL.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
            sbSQL.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")
            sbSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            sbSQL.AppendLine("  (D12.KAISYA_CD = M52.KAISYA_CD AND ")
            sbSQL.AppendLine("   D12.HIN_CD = M52.HIN_CD) ")

            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")
            ' Lines with a blank warehouse or item, a DENKU_CD with either sign 0, or an item
            ' whose ZAIKO_YOUHI is not 1 are left out. If no line qualifies, the statement inserts
            ' no rows.
            sbSQL.AppendLine(" RTRIM(D12.SOUKO_CD) <> '' AND ")
            sbSQL.AppendLine(" RTRIM(D12.HIN_CD) <> '' AND ")
            sbSQL.AppendLine(" C06.SUR_FUGO <> 0 AND ")                       '数量符号<>0
            sbSQL.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")                      '在庫符号<>0
            sbSQL.AppendLine(" M52.ZAIKO_YOUHI = " & 1 & " AND ")
            sbSQL.AppendLine(" D11.KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' ")

            ' One row is produced per warehouse, item and DENKU_CD of the sale. HAIT_YMD and
            ' DEN_YMD are grouped instead of the INOUT_YMD expression, which stays constant within
            ' a group. TAX_PROC_FL and the two signs are grouped so they can be used outside SUM.
            sbSQL.AppendLine("GROUP BY ")
            sbSQL.AppendLine(" D11.KAISYA_CD, ")                              '会社コード
            sbSQL.AppendLine(" D12.SOUKO_CD, ")                               '倉庫コード
            sbSQL.AppendLine(" D12.HIN_CD, ")                                 '品番
            sbSQL.AppendLine(" D11.DEN_YMD, ")                                '伝票日付
            sbSQL.AppendLine(" D11.HAIT_YMD, ")                               '入荷日
            sbSQL.AppendLine(" D11.DATA_NO, ")                                'データ№
            sbSQL.AppendLine(" D12.DENKU_CD, ")                               '伝票区分
            sbSQL.AppendLine(" D11.TAX_PROC_FL, ")                            '税込額処理区分
            sbSQL.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")                 'C06_DENKU

            RtrnCode = m_Com01.RunSql(sbSQL.ToString, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                ' Three outcomes are told apart: a primary-key clash, a lock, and any other
                ' failure. Each message names R31 and the sale number.
                If RtrnCode = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                            & "(倉庫商品累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                ElseIf RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                            & "(倉庫商品累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                Else
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf _
                            & "(倉庫商品累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Clears this sale's class '5' rows from R31_SOUKO_HIN. It must run before
    ''' Insert_R31_SOUKO_HIN when a sale is rebuilt, so that old totals are not left beside the new
    ''' ones.
    ''' </summary>
    Private Function Delete_R31_SOUKO_HIN(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                          ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Delete_R31_SOUKO_HIN = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R31_SOUKO_HIN "
            strSQL = strSQL & "WHERE "

            ' Only class '5' rows for this sale are removed. Insert_R31_SOUKO_HIN writes every
            ' row of a sale with this class.
            strSQL = strSQL & " DEN_BNR_CD = '5' AND "
            ' DATA_NO is an Integer and goes in unquoted; only the company code passes through
            ' SqlText.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf _
                            & "(倉庫商品累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                Else
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf _
                            & "(倉庫商品累計" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Inserts one R13_KAISYU_YOTEI row from the fields of PI_Struct. The creation and update dates
    ''' both take PI_MntYmd, and the input user comes from FK01.gstrInpMan.
    ''' </summary>
    Private Function Insert_R13_KAISYU_YOTEI(ByRef PI_Struct As typKaisyuYotei, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Insert_R13_KAISYU_YOTEI = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "INSERT INTO R13_KAISYU_YOTEI ("
            strSQL = strSQL & " KAISYA_CD, "                   '会社コード
            strSQL = strSQL & " SEQSK_CD, "                    '請求先コード
            strSQL = strSQL & " DATA_NO, "                     'データ№
            strSQL = strSQL & " SIME_YMD, "                    '締日付
            strSQL = strSQL & " KAISYU_YMD, "                  '回収予定日
            strSQL = strSQL & " KAISYU_SYU_FL, "               '回収種別
            strSQL = strSQL & " KAISYU_KIN, "                  '回収金額
            strSQL = strSQL & " TRK_YMD, "                     '登録日付
            strSQL = strSQL & " MNT_YMD, "                     '更新日付
            strSQL = strSQL & " INPMAN "                       '入力担当者
            strSQL = strSQL & ") VALUES ("

            strSQL = strSQL & " '" & SqlText(PI_Struct.KAISYA_CD) & "', "
            strSQL = strSQL & " '" & SqlText(PI_Struct.SEQSK_CD) & "', "
            ' DATA_NO and KAISYU_KIN are written as bare numbers through implicit string
            ' conversion; every text field is quoted and passed through SqlText.
            strSQL = strSQL & " " & PI_Struct.DATA_NO & ", "
            strSQL = strSQL & " '" & SqlText(PI_Struct.SIME_YMD) & "', "
            strSQL = strSQL & " '" & SqlText(PI_Struct.KAISYU_YMD) & "', "
            ' CInt writes KAISYU_SYU_FL as its integer value, whatever type the structure holds it
            ' in.
            strSQL = strSQL & " " & CInt(PI_Struct.KAISYU_SYU_FL) & ", "
            strSQL = strSQL & " " & PI_Struct.KAISYU_KIN & ", "
            strSQL = strSQL & " '" & SqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " '" & SqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " '" & SqlText(FK01.gstrInpMan) & "' "

            strSQL = strSQL & ")"

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                ' Every failure message repeats the billing code, sale number, closing date and
                ' collection date, so a clash can be traced to the exact row that was attempted.
                If RtrnCode = Com01Def.Com01Err.PrKeyErr Then
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" _
                            & "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" _
                            & "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" _
                            & "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                ElseIf RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" _
                            & "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" _
                            & "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" _
                            & "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Else
                    PO_ErrMsg = "回収予定データの追加に失敗しました。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" _
                            & "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" _
                            & "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" _
                            & "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Removes every R13_KAISYU_YOTEI row of one billing code whose SIME_YMD equals the given
    ''' closing date, whatever sale produced it.
    ''' </summary>
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_SeqskCd As String, _
                                            ByVal PI_SimeYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Delete_R13_KAISYU_YOTEI = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R13_KAISYU_YOTEI "
            strSQL = strSQL & "WHERE "

            strSQL = strSQL & " SEQSK_CD = '" & SqlText(PI_SeqskCd) & "' AND "
            ' The date passes through Com06.Com06_DDto99 before it is compared, the same step the
            ' range overload uses, while the error messages show PI_SimeYmd as it was passed in.
            strSQL = strSQL & " SIME_YMD = '" & SqlText(Com06.Com06_DDto99(PI_SimeYmd)) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    ' A lock failure and a general failure are reported apart. Both name the
                    ' billing code and the closing date.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_SeqskCd & "]" & "　" _
                            & "請求締日[" & PI_SimeYmd & "])"
                Else
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_SeqskCd & "]" & "　" _
                            & "請求締日[" & PI_SimeYmd & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' This overload removes every R13_KAISYU_YOTEI row made from one sale, regardless of billing
    ''' code or closing date.
    ''' </summary>
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Delete_R13_KAISYU_YOTEI = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R13_KAISYU_YOTEI "
            strSQL = strSQL & "WHERE "

            ' Only DATA_NO and the company narrow the delete, so all of the sale's collection rows
            ' go at once.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                Else
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "売上データNo[" & PI_DataNo & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Removes one billing code's R13_KAISYU_YOTEI rows whose closing date lies after PI_PreSimeYmd
    ''' and up to PI_SimeYmd.
    ''' </summary>
    Public Function Delete_R13_KAISYU_YOTEI_SIMEHANI(ByVal PI_KaisyaCd As String, ByVal PI_SeqskCd As String, _
                                                     ByVal PI_SimeYmd As String, ByVal PI_PreSimeYmd As String, _
                                                     ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Delete_R13_KAISYU_YOTEI_SIMEHANI = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R13_KAISYU_YOTEI "
            strSQL = strSQL & "WHERE "

            strSQL = strSQL & " SEQSK_CD = '" & SqlText(PI_SeqskCd) & "' AND "
            ' The range is open at the lower end and closed at the upper end. A row dated exactly
            ' at the previous closing is kept and a row dated exactly at the current closing is
            ' deleted. Both bounds go through Com06.Com06_DDto99 and are compared as text.
            strSQL = strSQL & " SIME_YMD > '" & SqlText(Com06.Com06_DDto99(PI_PreSimeYmd)) & "' AND "
            strSQL = strSQL & " SIME_YMD <= '" & SqlText(Com06.Com06_DDto99(PI_SimeYmd)) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_SeqskCd & "]" & "　" _
                            & "請求締日[" & PI_SimeYmd & "])"
                Else
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf _
                            & "(回収予定データ" & "　" _
                            & "請求先コード[" & PI_SeqskCd & "]" & "　" _
                            & "請求締日[" & PI_SimeYmd & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Adds one to HINDO and CNTER of one delivery destination. The increment happens on the server
    ''' inside the UPDATE, so each successful call counts once even when other terminals update the
    ''' same row.
    ''' </summary>
    Private Function Update_M33_NOUNYUSAKI(ByVal PI_KaisyaCd As String, ByVal PI_NounyuCd As String, _
                                           ByVal PI_MntYmd As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Update_M33_NOUNYUSAKI = -255

        Try
            Dim strSQL As String

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE M33_NOUNYUSAKI SET "
            ' Nothing here prevents a second count, so calling this twice for the same sale adds
            ' two.
            strSQL = strSQL & " HINDO = (HINDO + 1), "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "

            strSQL = strSQL & " NOUNYU_CD = '" & SqlText(PI_NounyuCd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlText(PI_KaisyaCd) & "' "

            RtrnCode = m_Com01.RunSql(strSQL, 0)

            If RtrnCode <> Com01Def.Com01Err.Ok Then
                If RtrnCode = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                            & "(納入先マスタ" & "　" _
                            & "納入先コード[" & PI_NounyuCd & "])"
                Else
                    PO_ErrMsg = "納入先マスタの更新に失敗しました。" & vbCrLf _
                            & "(納入先マスタ" & "　" _
                            & "納入先コード[" & PI_NounyuCd & "])"
                End If
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Looks up one warehouse/item pair in M53_SOUKO_HIN and reports 0 on Com01Err.Ok, 15 on
    ''' Com01Err.Inv, and -255 with a message on any other failure or exception.
    ''' </summary>
    Private Function Seek_M53_SOUKO_HIN(ByVal PI_KaisyaCd As String, ByVal PI_SoukoCd As String, _
                                        ByVal PI_HinCd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim RtrnCode As Com01Def.Com01Err
        Seek_M53_SOUKO_HIN = -255

        Dim sbSQL As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            sbSQL.Length = 0

            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" M53.HIN_CD ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M53_SOUKO_HIN AS M53 ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" M53.SOUKO_CD = '" & SqlText(PI_SoukoCd) & "' AND ")
            sbSQL.AppendLine(" M53.HIN_CD = '" & SqlText(PI_HinCd) & "' AND ")
            ' The company filter uses FK01.gstrKaiCd rather than PI_KaisyaCd.
            sbSQL.AppendLine(" M53.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")

            ds = New DataSet
            ' The result fills the local DataSet, and the return code alone decides the result;
            ' the rows themselves are not read here.
            RtrnCode = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, ds, "")
            If RtrnCode <> Com01Def.Com01Err.Ok Then
                ' The Inv case returns 15 with PO_ErrMsg still empty, so callers can tell it apart
                ' from the -255 failure that carries a message.
                If RtrnCode = Com01Def.Com01Err.Inv Then
                    Seek_M53_SOUKO_HIN = 15
                    Exit Function
                End If
                PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf _
                    & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.Name
        Finally
            ' Finally also runs after Exit Function and Return, so the DataSet is disposed on
            ' every path, including the 15 and failure returns.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                'Dispose失敗時は対処しようがないため無視する
            End Try
        End Try

    End Function

End Class
