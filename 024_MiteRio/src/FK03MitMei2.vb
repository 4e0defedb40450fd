' Provides a reusable lookup dialog for estimate detail lines and the query that reads them.
' ShowSansyo creates FRM_FK03_MIT_MEI_2 once and keeps it in m_SansyoForm. It shows the form
' modally and returns whatever the form left in m_SansyoInfo; EndSansyo closes the form and drops
' it. Search filters live in the shared m_JokenFk03MitMei2, which MakeSqlRead_FK03MitMei2 turns
' into a SELECT joining the estimate header and body with the customer, staff and item masters.
' GetOneLine fills those filters itself, runs the query through gcnnMain and copies the resulting
' rows into the record structure with SetToStruct.
Option Strict On
Option Explicit On
Namespace MiteRio
Public Module FK03MitMei2
    Private Const C_MODULE_NAME As String = "FK03MitMei2"

    '参照フォーム
    Public m_SansyoForm As FRM_FK03_MIT_MEI_2
    '参照画面に渡す返り値を格納
    Public m_SansyoInfo As gtypFK03MitMei2Info
    ''' <summary>
    ''' 項目定義構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03MitMei2
        Dim MDATA_NO As Integer '見積データNo
        Dim MIT_NO As String '見積書No
        Dim MMEI_SEQ As Integer '見積明細SEQ
        Dim LINE_NO As Integer '行No
        Dim TOKSK_CD As String '得意先
        Dim TOKSK_NM1 As String '得意先名1
        Dim TOKSK_NM2 As String '得意先名2
        Dim SEQSK_CD As String '請求先
        ''' <summary>
        ''' SetToStruct fills this by casting the TAX_PROC_FL column value straight to the enum.
        ''' </summary>
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl '課税区分
        Dim HIN_CD As String '品名CD

        ''' <summary>
        ''' Strings become empty rather than Nothing, and the tax flag becomes SeiqSoto. A result
        ''' that was never filled therefore still carries that flag.
        ''' </summary>
        Public Sub Initialize()
            MDATA_NO = 0
            MIT_NO = ""
            MMEI_SEQ = 0
            LINE_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            SEQSK_CD = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            HIN_CD = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Result passed back from the dialog. SelData is copied out only when IsSelected is True. In
    ''' this module only EndSansyo sets LetFormClose to True, just before it closes the form.
    ''' </summary>
    Public Structure gtypFK03MitMei2Info
        Public SelData As gtypFK03MitMei2
        Public IsSelected As Boolean
        Public LetFormClose As Boolean
        Public Sub Initialize()
            SelData.Initialize()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    ''' <summary>
    ''' 抽出条件構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03MitMei2_Joken
        ''' <summary>
        ''' Every filter is a string, so a blank value means the filter is not used.
        ''' MakeSqlRead_FK03MitMei2 trims each field and skips it when the trimmed value is empty.
        ''' </summary>
        Dim MDATA_NO As String  '見積データNo
        Dim MIT_NO As String  '見積書No
        Dim DEN_YMD_from As String  '伝票日付（自）
        Dim DEN_YMD_to As String  '伝票日付（至）
        Dim TOKSK_CD As String  '得意先
        Dim TOKSK_NM_like As String  '得意先名(部分一致)
        Dim LastChgYmd_from As String  '更新日(開始)
        Dim NOUNYU_CD As String  '納入先
        Dim JIGYOU_CD As String  '事業CD
        Dim BUKA_CD As String  '部課
        Dim TAN_CD As String  '担当
        Dim TEKI_NM_like As String  '摘要(部分一致)
        Dim KENMEI_like As String  '件名(部分一致)
        Dim INPMAN As String  '入力者
        Dim LINE_NO As String  '行No
        Dim HIN_CD As String  '品名CD
        Dim HIN_NM1_like As String  '品名１(部分一致)
        Dim BIKOU_like As String  '備考(部分一致)
        ''' <summary>
        ''' When both flags are True (the Initialize default) or both are False, no CHECK_MK
        ''' condition is added. When only one is True, rows are limited to CHECK_MK 1 or 0
        ''' respectively.
        ''' </summary>
        Dim MARK_on As Boolean  'チェックマーク付き
        Dim MARK_off As Boolean  'チェックマーク無し
        ''' <summary>
        ''' When True, the query returns at most gunyDEN_SEARCH_TOP rows, taken after the outer
        ''' ORDER BY.
        ''' </summary>
        Dim topN As Boolean  '先頭N件
        Dim SortField As genmFK03MitMei2Sort  'ソート項目
        Dim SortAsc As Boolean  '昇順？
        ''' <summary>
        ''' Must run before the structure is used to build SQL, because the builder calls Trim on
        ''' every string field and a Nothing string would throw. The defaults give no filters, a row
        ''' limit and ascending MIT_NO order.
        ''' </summary>
        Public Sub Initialize()
            MDATA_NO = ""
            MIT_NO = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            TOKSK_CD = ""
            TOKSK_NM_like = ""
            LastChgYmd_from = ""
            NOUNYU_CD = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            KENMEI_like = ""
            INPMAN = ""
            LINE_NO = ""
            HIN_CD = ""
            HIN_NM1_like = ""
            BIKOU_like = ""
            MARK_on = True
            MARK_off = True
            topN = True
            SortField = genmFK03MitMei2Sort.MIT_NO
            SortAsc = True
        End Sub
    End Structure

    ''' <summary>
    ''' ソート項目
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum genmFK03MitMei2Sort
        ''' <summary>
        ''' Chooses the leading ORDER BY column. Any value other than DEN_YMD or CHG_YMD falls
        ''' through to the MIT_NO ordering.
        ''' </summary>
        DEN_YMD
        CHG_YMD
        MIT_NO
    End Enum
    '抽出条件保持
    Public m_JokenFk03MitMei2 As gtypFK03MitMei2_Joken
    ''' <summary>
    ''' 参照画面を表示する
    ''' </summary>
    ''' <param name="PI_OwnerForm">[in]親フォーム</param>
    ''' <param name="PO_SelData">[out]選択されたデータ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, _
                               ByRef PO_SelData As gtypFK03MitMei2, _
                               Optional ByVal PI_Default_MitNo As String = "", _
                               Optional ByVal PI_InitDenYmdClear As Boolean = False) As Integer
        Const C_PROC As String = C_MODULE_NAME & "/ShowSansyo"
        Dim strMsg As String = ""
        ' -255 remains when initialisation aborts or an exception occurs. 0 means a row was chosen
        ' and 100 means the dialog closed without a choice.
        Dim intRtn As Integer = -255

        Try
            strMsg = ""

            ' Cleared first, so the caller gets an initialised record rather than old data when
            ' nothing is selected.
            PO_SelData.Initialize()
            m_SansyoInfo.Initialize()
            ' The form is built only on the first call. Later calls reuse it, so
            ' PI_InitDenYmdClear takes effect only on that first call, through the constructor.
            If m_SansyoForm Is Nothing Then
                Dim typInitialCond As gtypFK03MitMei2InitialCond
                typInitialCond.Default_MitNo = PI_Default_MitNo
                typInitialCond.InitDenYmdClear = PI_InitDenYmdClear
                m_SansyoForm = New FRM_FK03_MIT_MEI_2(typInitialCond)

                ' The constructor can leave DialogResult at Abort. Leaving here keeps intRtn at
                ' -255, so Finally disposes the half-built form and clears the field.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    '初期化中に中断された
                    Exit Try
                End If
            End If

            ' When a different estimate number is requested, it replaces the text box value and
            ' m_sSql is emptied. A non-blank number also empties both date boxes. Example: passing
            ' "" after "123" resets the box to blank but keeps the dates.
            If m_SansyoForm.txtMitNo.Text <> PI_Default_MitNo Then
                m_SansyoForm.txtMitNo.Text = PI_Default_MitNo
                If PI_Default_MitNo.Trim <> "" Then
                    m_SansyoForm.txtMitYmd_Fr.Text = ""
                    m_SansyoForm.txtMitYmd_To.Text = ""
                End If
                m_SansyoForm.m_sSql = ""
            End If

            ' Blocks until the form closes; the dialog is modal to PI_OwnerForm.
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            If m_SansyoInfo.IsSelected = True Then
                PO_SelData = m_SansyoInfo.SelData
                intRtn = 0
            Else
                intRtn = 100
            End If

        Catch ex As Exception
            ' Frame 0 is this method, so the message names ShowSansyo and the type that declares
            ' it.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Any negative result throws away the cached form, so the next call constructs a new
            ' one. Errors from Dispose, including the case where the field is already Nothing, are
            ' swallowed.
            If intRtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' 受注入力画面から見積書の参照画面を閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndSansyo()
        Const C_PROC As String = C_MODULE_NAME & "/EndSansyo"

        Try
            ' Acts only when a form is cached. LetFormClose is already True while the form handles
            ' its closing.
            If m_SansyoForm IsNot Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                ' Clearing the reference makes the next ShowSansyo build a fresh form. Any
                ' exception from closing is ignored.
                m_SansyoForm = Nothing
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 1レコード読み込む
    ''' </summary>
    ''' <param name="PI_MitNo">[in]見積書No</param>
    ''' <param name="PI_LineNo">[in]行No</param>
    ''' <returns>15:該当データなし</returns>
    ''' <remarks></remarks>
    Public Function GetOneLine(ByVal PI_MitNo As String,
                               ByVal PI_LineNo As String,
                               ByRef PO_SelData As gtypFK03MitMei2) As Integer
        Const C_PROC As String = C_MODULE_NAME & "/GetOneLine"
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim dstSh As DataSet, errCd As Com01Def.Com01Err
        Dim strSql As String = ""

        Try
            'To レコード構造体
            PO_SelData.Initialize()

            '抽出条件設定
            m_JokenFk03MitMei2.Initialize()
            ' Overwrites the shared filter structure, so any filters held in m_JokenFk03MitMei2
            ' before this call are lost.
            m_JokenFk03MitMei2.MIT_NO = PI_MitNo.Trim
            ' Passed untrimmed, but the builder trims it. A blank PI_LineNo adds no line
            ' condition, so every line of the estimate matches.
            m_JokenFk03MitMei2.LINE_NO = PI_LineNo
            m_JokenFk03MitMei2.SortField = genmFK03MitMei2Sort.CHG_YMD
            m_JokenFk03MitMei2.SortAsc = False
            ' No TOP limit, and rows are ordered by change date, newest first.
            m_JokenFk03MitMei2.topN = False

            If FK03MitMei2.MakeSqlRead_FK03MitMei2(strSql, strMsg) <> 0 Then
                Exit Try
            End If
            dstSh = New DataSet
            errCd = gcnnMain.ExecuteAdapter(strSql, dstSh, "")

            If errCd <> 0 Then
                ' Com01Err.Inv is treated as no data and gives 15 without a message. Any other
                ' error code shows the failure message and returns -255.
                If errCd = Com01Def.Com01Err.Inv Then
                    intRtn = 15 '該当データなし
                Else
                    strMsg = "見積明細データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If
            ' Each row overwrites PO_SelData, so with several matches the last row wins. Under the
            ' CHG_YMD DESC ordering, that is the row with the oldest change date. With no rows,
            ' intRtn stays 15 after Inv, or -255 otherwise.
            For i As Integer = 0 To dstSh.Tables(0).Rows.Count - 1
                '構造体に格納
                SetToStruct(dstSh.Tables(0).Rows(i),
                            PO_SelData)
                intRtn = 0
            Next
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' As in ShowSansyo, a negative result here also disposes and clears the cached dialog
            ' form.
            If intRtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception

                End Try
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' SQL文字列リテラル用にシングルクォートをエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[in]値</param>
    ''' <returns>エスケープ後の値</returns>
    ''' <remarks></remarks>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes empty text. Doubling single quotes keeps the value inside its SQL
        ' literal; for example, a'b becomes a''b.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' SQL生成
    ''' </summary>
    ''' <param name="PO_Sql">[out]生成されたSQL</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <returns>0:成功, 0以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function MakeSqlRead_FK03MitMei2(ByRef PO_Sql As String,
                                            ByRef PO_ErrMsg As String) As Integer
        Const C_PROC As String = C_MODULE_NAME & "/MakeSqlRead_FK03MitMei2"

        Dim strSql As New System.Text.StringBuilder
        Dim intRtn As Integer = -255
        Dim strHITSql As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            ' The column list comes from the colIdx_FK03MitMei2 names in declaration order,
            ' including the members after ColCnt. Only ListEnd and ColCnt are skipped.
            Dim LstColsUnion As New List(Of String)
            Dim dban_hd As String, dban_bd As String
            For Each sCol As String In [Enum].GetNames(GetType(colIdx_FK03MitMei2))
                '内部項目は除く
                If sCol <> "ListEnd" AndAlso sCol <> "ColCnt" Then
                    LstColsUnion.Add(sCol)
                End If
            Next
            dban_hd = "" : dban_bd = ""
            dban_hd = "D01_MIT_HD"
            dban_bd = "D02_MIT_BD"

            '***画面に表示するまとめ部分のSQL
            With strSql
                .Length = 0
                'ヒットレコード取得SQL
                If m_JokenFk03MitMei2.topN = True Then
                    .AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT.*  ")
                Else
                    .AppendLine("SELECT HIT.*  ")
                End If

                .AppendLine("FROM ")
                .AppendLine(" ( ")
                '見積書ツリーのSELECT項目
                .AppendLine("SELECT ")
                For ii As Integer = 0 To LstColsUnion.Count - 1
                    ' D01_ names map to the header alias MH and D02_ names to the body alias MB,
                    ' with the prefix removed; for example, D02_TANKA becomes MB.TANKA. Names
                    ' without either prefix (TAN_RM, INPMAN_RM, SEQSK_CD) emit nothing here and
                    ' come from the ISNULL lines below.
                    If LstColsUnion(ii).StartsWith("D01_") = True Then
                        Dim dCol As String = LstColsUnion(ii).Replace("D01_", "")
                        .AppendLine(" MH." & dCol & ",")
                    ElseIf LstColsUnion(ii).StartsWith("D02_") = True Then
                        Dim dCol As String = LstColsUnion(ii).Replace("D02_", "")
                        .AppendLine(" MB." & dCol & ",")
                    End If
                Next
                ' Every column emitted above ends with a comma, so the list has to close with
                ' these joined columns, the last one without a comma. ISNULL turns a missing
                ' master row from the LEFT JOINs into an empty string.
                .AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                .AppendLine(" ISNULL(TK.SEQSK_CD, '') AS SEQSK_CD, ")
                .AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                .AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                '見積書(hd)～
                .AppendLine("FROM ")
                .AppendLine(" " & dban_hd & " AS MH ")
                '見積書(bd)
                .AppendLine(" INNER JOIN " & dban_bd & " AS MB ON ")
                .AppendLine("   MB.MDATA_NO = MH.MDATA_NO AND ")
                .AppendLine("   MB.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                '得意先
                .AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                .AppendLine("   TK.TOKSK_CD = MH.TOKSK_CD AND ")
                .AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                '担当者
                .AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                .AppendLine("   TN1.TAN_CD = MH.TAN_CD AND ")
                .AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                .AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                .AppendLine("   TN2.TAN_CD = MH.INPMAN AND ")
                .AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                .AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
                .AppendLine("   HN.HIN_CD = MB.HIN_CD AND ")
                .AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                .AppendLine("WHERE ")
                ' Only body rows with these three DENKU_CD values are ever returned, whatever the
                ' filters.
                .AppendLine(" MB.DENKU_CD IN ('C10', 'C12', 'C13') AND ")
                ' Each optional filter ends with AND. The unconditional KAISYA_CD test closes the
                ' chain, so any combination of filters yields a complete WHERE clause.
                If m_JokenFk03MitMei2.TOKSK_CD.Trim <> "" Then
                    .AppendLine(" MH.TOKSK_CD = '" & SqlEsc(m_JokenFk03MitMei2.TOKSK_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.DEN_YMD_from.Trim <> "" Then
                    .AppendLine(" MH.DEN_YMD >= '" & SqlEsc(m_JokenFk03MitMei2.DEN_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.DEN_YMD_to.Trim <> "" Then
                    .AppendLine(" MH.DEN_YMD <= '" & SqlEsc(m_JokenFk03MitMei2.DEN_YMD_to.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.TOKSK_NM_like.Trim <> "" Then
                    ' Partial-match filters wrap the value in % on both sides and test two columns
                    ' with OR. The parentheses keep the OR inside this one condition.
                    .AppendLine(" (MH.TOKSK_NM1 LIKE '%" & SqlEsc(m_JokenFk03MitMei2.TOKSK_NM_like.Trim) & "%' OR " &
                                      "MH.TOKSK_NM2 LIKE '%" & SqlEsc(m_JokenFk03MitMei2.TOKSK_NM_like.Trim) & "%') AND ")
                End If
                If m_JokenFk03MitMei2.MDATA_NO.Trim <> "" Then
                    .AppendLine(" MH.MDATA_NO = '" & SqlEsc(m_JokenFk03MitMei2.MDATA_NO.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.MIT_NO.Trim <> "" Then
                    ' The number is left-padded with spaces to 9 characters before comparing; for
                    ' example, "123" becomes six spaces followed by "123".
                    .AppendLine(" MH.MIT_NO = '" & SqlEsc(m_JokenFk03MitMei2.MIT_NO.Trim.PadLeft(9)) & "' AND ")
                End If
                If m_JokenFk03MitMei2.LINE_NO.Trim <> "" Then
                    .AppendLine(" MB.LINE_NO = '" & SqlEsc(m_JokenFk03MitMei2.LINE_NO.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.HIN_CD.Trim <> "" Then
                    .AppendLine(" MB.HIN_CD = '" & SqlEsc(m_JokenFk03MitMei2.HIN_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.HIN_NM1_like.Trim <> "" Then
                    .AppendLine(" (MB.HIN_NM1 LIKE '%" & SqlEsc(m_JokenFk03MitMei2.HIN_NM1_like.Trim) & "%' OR " &
                                      "MB.KIKAKU LIKE '%" & SqlEsc(m_JokenFk03MitMei2.HIN_NM1_like.Trim) & "%') AND ")
                End If
                If m_JokenFk03MitMei2.LastChgYmd_from.Trim <> "" Then
                    ' The date is reformatted by Com06.Com06_DayFmt and given a 00:00:00 time, so
                    ' changes from the start of that day onward match.
                    .AppendLine(" MH.CHG_YMD >= '" & SqlEsc(Com06.Com06_DayFmt(m_JokenFk03MitMei2.LastChgYmd_from.Trim)) & " 00:00:00' AND ")
                End If
                If m_JokenFk03MitMei2.JIGYOU_CD.Trim <> "" Then
                    .AppendLine(" MH.JIGYOU_CD = '" & SqlEsc(m_JokenFk03MitMei2.JIGYOU_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.BUKA_CD.Trim <> "" Then
                    .AppendLine(" MH.BUKA_CD = '" & SqlEsc(m_JokenFk03MitMei2.BUKA_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.TAN_CD.Trim <> "" Then
                    .AppendLine(" MH.TAN_CD = '" & SqlEsc(m_JokenFk03MitMei2.TAN_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.NOUNYU_CD.Trim <> "" Then
                    .AppendLine(" MH.NOUNYU_CD = '" & SqlEsc(m_JokenFk03MitMei2.NOUNYU_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03MitMei2.TEKI_NM_like.Trim <> "" Then
                    .AppendLine(" (MH.TEKI_NM1 LIKE '%" & SqlEsc(m_JokenFk03MitMei2.TEKI_NM_like.Trim) & "%' OR " &
                                      "MH.TEKI_NM2 LIKE '%" & SqlEsc(m_JokenFk03MitMei2.TEKI_NM_like.Trim) & "%') AND ")
                End If
                If m_JokenFk03MitMei2.KENMEI_like.Trim <> "" Then
                    .AppendLine(" (MH.KENMEI LIKE '%" & SqlEsc(m_JokenFk03MitMei2.KENMEI_like.Trim) & "%') AND ")
                End If
                If m_JokenFk03MitMei2.BIKOU_like.Trim <> "" Then
                    .AppendLine(" MB.BIKOU LIKE '%" & SqlEsc(m_JokenFk03MitMei2.BIKOU_like.Trim) & "%' AND ")
                End If
                ' Example: MARK_on True and MARK_off False gives CHECK_MK = 1. When both are
                ' False, the outer test passes but neither Case matches, so no mark filter is
                ' added.
                If m_JokenFk03MitMei2.MARK_on = False OrElse m_JokenFk03MitMei2.MARK_off = False Then
                    Select Case True
                        Case m_JokenFk03MitMei2.MARK_on
                            .AppendLine(" MB.CHECK_MK = 1 AND ")
                        Case m_JokenFk03MitMei2.MARK_off
                            .AppendLine(" MB.CHECK_MK = 0 AND ")
                    End Select
                End If
                If m_JokenFk03MitMei2.INPMAN.Trim <> "" Then
                    .AppendLine(" MH.INPMAN = '" & SqlEsc(m_JokenFk03MitMei2.INPMAN.Trim) & "' AND ")
                End If
                .AppendLine(" MH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                .AppendLine(" ) AS HIT ")

                ' The filtered subquery is saved, then the builder is cleared and reused to append
                ' ORDER BY to the outer query, where TOP also applies.
                strHITSql = .ToString

                .Length = 0

                .AppendLine(strHITSql)
                .AppendLine("ORDER BY ")
                ' Every ordering ends with LINE_NO ascending, so the lines of one estimate stay in
                ' line order even when the main key is descending. MDATA_NO separates rows that
                ' tie on the main key.
                Select Case m_JokenFk03MitMei2.SortField
                    Case genmFK03MitMei2Sort.DEN_YMD
                        If m_JokenFk03MitMei2.SortAsc = False Then
                            .AppendLine(" HIT.DEN_YMD DESC, HIT.MIT_NO DESC, HIT.MDATA_NO DESC, HIT.LINE_NO ASC ")
                        Else
                            .AppendLine(" HIT.DEN_YMD ASC, HIT.MIT_NO ASC, HIT.MDATA_NO ASC, HIT.LINE_NO ASC ")
                        End If
                    Case genmFK03MitMei2Sort.CHG_YMD
                        If m_JokenFk03MitMei2.SortAsc = False Then
                            .AppendLine(" HIT.CHG_YMD DESC, HIT.MDATA_NO DESC, HIT.LINE_NO ASC ")
                        Else
                            .AppendLine(" HIT.CHG_YMD ASC, HIT.MDATA_NO ASC, HIT.LINE_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03MitMei2.SortAsc = False Then
                            .AppendLine(" HIT.MIT_NO DESC, HIT.MDATA_NO DESC, HIT.LINE_NO ASC ")
                        Else
                            .AppendLine(" HIT.MIT_NO ASC, HIT.MDATA_NO ASC, HIT.LINE_NO ASC ")
                        End If
                End Select

                PO_Sql = .ToString
            End With

            ' Reached only when building completes. An exception leaves -255 and puts the message
            ' in PO_ErrMsg for the caller to show.
            intRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return intRtn
    End Function
    ''' <summary>
    ''' SQL発行結果を構造体に格納する
    ''' </summary>
    ''' <param name="PI_dr">[in]1レコード</param>
    ''' <param name="PO_Struct">[out]構造体</param>
    ''' <remarks></remarks>
    Public Sub SetToStruct(ByRef PI_dr As DataRow,
                           ByRef PO_Struct As gtypFK03MitMei2)

        ' Columns are read by name, so the query must return MDATA_NO, MIT_NO, MMEI_SEQ, LINE_NO,
        ' TOKSK_CD, TOKSK_NM1, TOKSK_NM2, SEQSK_CD, TAX_PROC_FL and HIN_CD. The select list
        ' supplies them through colIdx_FK03MitMei2 and the SEQSK_CD ISNULL line.
        PO_Struct.Initialize()
        PO_Struct.MDATA_NO = CInt(PI_dr.Item("MDATA_NO"))
        ' String fields are trimmed, so values come back without surrounding spaces, including the
        ' left padding matched by the MIT_NO search.
        PO_Struct.MIT_NO = CStr(PI_dr.Item("MIT_NO")).Trim
        PO_Struct.MMEI_SEQ = CInt(PI_dr.Item("MMEI_SEQ"))
        PO_Struct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
        PO_Struct.SEQSK_CD = CStr(PI_dr.Item("SEQSK_CD")).Trim
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim

    End Sub

    ''' <summary>参照一覧の見出し</summary>
    Public Enum colIdx_FK03MitMei2
        ''' <summary>
        ''' These names drive the query's select list: D01_ columns come from the header, D02_
        ''' columns from the body, and the rest from joined masters. The members before ColCnt are
        ''' numbered 0 to 11, which makes ColCnt 12; the members after ColCnt are still selected.
        ''' </summary>
        D01_MIT_NO
        D02_LINE_NO
        D01_TOKSK_CD
        D01_TOKSK_NM1
        D02_HIN_CD
        D02_HIN_NM1
        D02_SUR
        D02_TANKA
        D02_KIN
        TAN_RM
        INPMAN_RM
        D01_CHG_YMD
        ColCnt

        D01_MDATA_NO
        D02_MMEI_SEQ
        D01_TOKSK_NM2
        D01_TAX_PROC_FL
        D01_DEN_YMD
        SEQSK_CD
        ListEnd
    End Enum
    ''' <summary>
    ''' Passed to the form constructor only when ShowSansyo first creates the form.
    ''' </summary>
    Public Structure gtypFK03MitMei2InitialCond
        Dim Default_MitNo As String
        Dim InitDenYmdClear As Boolean
    End Structure

End Module
End Namespace
