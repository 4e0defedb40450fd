' Loads records into a lookup dialog's grid and hands the chosen one back through shared FK02
' state. Two search routines each build a SQL SELECT over the table aliased TK from the form's
' filter controls and fill m_ds. The OK button copies the grid's active row from m_ds.Tables(0)
' into the FK02 record that matches the current mode. Results reach the caller through FK02: the
' mode, the base SQL, the per-mode record, and gblnFK02_Select, which OK sets True and Cancel sets
' False before the form closes. A search must fill m_ds before OK can do anything, and each method
' reports its errors in a message box built from the exception text and the method's type and
' name.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '======================================================================================================
    '   定数処理
    '======================================================================================================

    '======================================================================================================
    '   変数処理
    '======================================================================================================

#Region "フォームボタン処理"

    '**********************************************************************************
    '   処理概要：OKボタン
    '   --- --- ---
    '             
    '**********************************************************************************
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' strErrMsg doubles as the error flag: it stays empty on success, and the Finally block
        ' shows a box only when the Catch has filled it.
        Dim strErrMsg As String = ""

        Try
            ' With no table or no rows the handler returns before touching FK02, so
            ' gblnFK02_Select keeps its prior value and the dialog stays open.
            If m_ds.Tables.Count = 0 Then Exit Sub
            If m_ds.Tables(0).Rows.Count = 0 Then Exit Sub

            ' Mode and base SQL are set back to the values held in m_iniFK02Mode and m_iniSql
            ' before the Select Case, so the branch taken below follows those stored values rather
            ' than whatever FK02 held at that moment.
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql

            ' The grid's active row index is used directly as a DataTable row index, so the grid
            ' rows must stay in the same order as m_ds.Tables(0); an index past the last row
            ' throws, is caught, and leaves the form open with a message.
            With m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)

                Select Case FK02.genmFK02_Mode
                    Case FK02.FK02Mode.Toksk
                        ' The customer and billing modes share SetTokskRec, told apart only by the
                        ' mode argument and the target record, gusrFK02_Toksk or gusrFK02_Seqsk.
                        Call FK02.SetTokskRec(m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex), FK02.genmFK02_Mode, FK02.gusrFK02_Toksk)
                    Case FK02.FK02Mode.Toksk_2
                    Case FK02.FK02Mode.Seqsk
                        Call FK02.SetTokskRec(m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex), FK02.genmFK02_Mode, FK02.gusrFK02_Seqsk)
                    Case FK02.FK02Mode.Sirsk
                        ' SetSirskRec likewise serves both the Sirsk and Sihsk modes, filling
                        ' gusrFK02_Sirsk or gusrFK02_Sihsk.
                        Call FK02.SetSirskRec(m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex), FK02.genmFK02_Mode, FK02.gusrFK02_Sirsk)
                    Case FK02.FK02Mode.Sihsk
                        Call FK02.SetSirskRec(m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex), FK02.genmFK02_Mode, FK02.gusrFK02_Sihsk)
                    Case FK02.FK02Mode.Nounyu
                        '納入先を取得
                        FK02.gusrFK02_Nounyu.NOUNYU_CD = Trim(.Item("NOUNYU_CD"))
                        FK02.gusrFK02_Nounyu.NOUNYU_NM1 = Trim(.Item("NOUNYU_NM1"))
                        FK02.gusrFK02_Nounyu.NOUNYU_NM2 = Trim(.Item("NOUNYU_NM2"))
                        FK02.gusrFK02_Nounyu.TOKSK_CD = Trim(.Item("TOKSK_CD"))
                        FK02.gusrFK02_Nounyu.NOUNYU_RM = Trim(.Item("NOUNYU_RM"))
                        FK02.gusrFK02_Nounyu.POST_NO = Trim(.Item("POST_NO"))
                        FK02.gusrFK02_Nounyu.ADR1 = Trim(.Item("ADR1"))
                        FK02.gusrFK02_Nounyu.ADR2 = Trim(.Item("ADR2"))
                        FK02.gusrFK02_Nounyu.ADR3 = Trim(.Item("ADR3"))
                        FK02.gusrFK02_Nounyu.ADR4 = Trim(.Item("ADR4"))
                        FK02.gusrFK02_Nounyu.TELNO = Trim(.Item("TELNO"))
                        FK02.gusrFK02_Nounyu.FAXNO = Trim(.Item("FAXNO"))
                        FK02.gusrFK02_Nounyu.JIGYOU_CD = Trim(.Item("JIGYOU_CD"))
                        FK02.gusrFK02_Nounyu.GOTANTOU = Trim(.Item("GOTANTOU"))
                    Case FK02.FK02Mode.Chokuso
                        '直送先を取得
                        FK02.gusrFK02_Chokuso.CHOKUSO_CD = Trim(.Item("CHOKUSO_CD"))
                        FK02.gusrFK02_Chokuso.CHOKUSO_NM1 = Trim(.Item("CHOKUSO_NM1"))
                        FK02.gusrFK02_Chokuso.CHOKUSO_NM2 = Trim(.Item("CHOKUSO_NM2"))
                        FK02.gusrFK02_Chokuso.SIRSK_CD = Trim(.Item("SIRSK_CD"))
                        FK02.gusrFK02_Chokuso.CHOKUSO_RM = Trim(.Item("CHOKUSO_RM"))
                        FK02.gusrFK02_Chokuso.POST_NO = Trim(.Item("POST_NO"))
                        FK02.gusrFK02_Chokuso.ADR1 = Trim(.Item("ADR1"))
                        FK02.gusrFK02_Chokuso.ADR2 = Trim(.Item("ADR2"))
                        FK02.gusrFK02_Chokuso.ADR3 = Trim(.Item("ADR3"))
                        FK02.gusrFK02_Chokuso.ADR4 = Trim(.Item("ADR4"))
                        FK02.gusrFK02_Chokuso.TELNO = Trim(.Item("TELNO"))
                        FK02.gusrFK02_Chokuso.FAXNO = Trim(.Item("FAXNO"))
                        FK02.gusrFK02_Chokuso.JIGYOU_CD = Trim(.Item("JIGYOU_CD"))
                    Case FK02.FK02Mode.Unsou
                        '運送先を取得
                        FK02.gusrFK02_Unsou.UNSOU_CD = Trim(.Item("UNSOU_CD"))
                        FK02.gusrFK02_Unsou.UNSOU_NM = Trim(.Item("UNSOU_NM"))
                    Case FK02.FK02Mode.Soufu
                        '送付先を取得
                        FK02.gusrFK02_Soufu.SOUFU_CD = Trim(.Item("SOUFU_CD"))
                        FK02.gusrFK02_Soufu.SOUFU_NM1 = Trim(.Item("SOUFU_NM1"))
                        FK02.gusrFK02_Soufu.SOUFU_NM2 = Trim(.Item("SOUFU_NM2"))
                        FK02.gusrFK02_Soufu.SOUFU_RM = Trim(.Item("SOUFU_RM"))
                        FK02.gusrFK02_Soufu.POST_NO = Trim(.Item("POST_NO"))
                        FK02.gusrFK02_Soufu.ADR1 = Trim(.Item("ADR1"))
                        FK02.gusrFK02_Soufu.ADR2 = Trim(.Item("ADR2"))
                        FK02.gusrFK02_Soufu.TELNO = Trim(.Item("TELNO"))
                    Case FK02.FK02Mode.Hin
                        ' SetHinRec is the one helper called without the mode argument.
                        Call FK02.SetHinRec(m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex), FK02.gusrFK02_Hin)
                    Case FK02.FK02Mode.Tekiyou
                        '摘要マスタの取得
                        FK02.gusrFK02_Tekiyou.TEKI_CD = Trim(.Item("TEKI_CD"))
                        FK02.gusrFK02_Tekiyou.TEKI_NM1 = Trim(.Item("TEKI_NM1"))
                        FK02.gusrFK02_Tekiyou.TEKI_NM2 = Trim(.Item("TEKI_NM2"))
                    Case FK02.FK02Mode.Koza
                        '自社口座の取得
                        FK02.gusrFK02_Koza.KOZA_CD = Trim(.Item("KOZA_CD"))
                        FK02.gusrFK02_Koza.BANK_CD = Trim(.Item("BANK_CD"))
                        FK02.gusrFK02_Koza.SITEN_CD = Trim(.Item("SITEN_CD"))
                        ' KOZA_SYU is the only field not trimmed; it is converted with CType to
                        ' the FKDef.genmKozaSyu enum, so the column must hold a value convertible
                        ' to that enum's underlying type.
                        FK02.gusrFK02_Koza.KOZA_SYU = CType(.Item("KOZA_SYU"), FKDef.genmKozaSyu)
                        FK02.gusrFK02_Koza.KOZA_SYU_NM = Trim(.Item("KOZA_SYU_NM"))
                        FK02.gusrFK02_Koza.KOZA_NO = Trim(.Item("KOZA_NO"))
                        FK02.gusrFK02_Koza.KOZA_NM = Trim(.Item("KOZA_NM"))
                        FK02.gusrFK02_Koza.BANK_KM = Trim(.Item("BANK_KM"))
                        FK02.gusrFK02_Koza.SITEN_KM = Trim(.Item("SITEN_KM"))
                        FK02.gusrFK02_Koza.KANAMEIGI = Trim(.Item("KANAMEIGI"))
                        FK02.gusrFK02_Koza.YAYOI_HJO = Trim(.Item("YAYOI_HJO"))
                        FK02.gusrFK02_Koza.BUGYO_HJO = Trim(.Item("BUGYO_HJO"))
                        FK02.gusrFK02_Koza.DAIJIN_HJO = Trim(.Item("DAIJIN_HJO"))
                    Case FK02.FK02Mode.Busyo
                        '部署の取得
                        FK02.gusrFK02_Busyo.BNR_CD = Trim(.Item("BUSYO_CD"))
                        FK02.gusrFK02_Busyo.BNR_NM = Trim(.Item("BUSYO_NM"))
                End Select

            End With

            ' This is reached only after the record copy finishes; any exception above skips both
            ' the flag and the Close call.
            FK02.gblnFK02_Select = True

            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            ' A StackTrace created inside the Catch has the current method as frame 0, so the
            ' message names this handler's class and method rather than the place deeper down
            ' where the exception was thrown.
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            ' Leaving from inside the Catch still runs the Finally, which is where the message is
            ' shown.
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '**********************************************************************************
    '   処理概要：終了ボタン
    '   --- --- ---
    '             
    '**********************************************************************************
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' False marks that no row was chosen; the FK02 records themselves are left as they were.
        FK02.gblnFK02_Select = False
        Me.Close()
    End Sub

#End Region

#Region "データ検索処理"

    '***********************************************************************************
    '   処理概要：得意先の検索
    '   --- --- ---
    '   PI_Bassui           ：検索文字列
    '             
    '***********************************************************************************
    Private Sub SearchToksk(ByRef PI_Bassui() As String)
        ' The query is built in three parts: strSql_Kakko holds the SELECT head, FK02.gstrFK02_Sql
        ' the shared middle, and strSql_Wk the AND conditions taken from the form; an ORDER BY is
        ' then added and the rows are loaded into m_ds for btnOk_Click to read.
        Dim intErrCode As Com01Def.Com01Err
        Dim strSql_Wk As String = ""
        Dim strSql_Kakko As String = ""
        Dim strErrMsg As String = ""
        Dim strSql As String = ""

        Dim intCnt As Integer               '汎用カウンタ
        Dim strTemp As String               '汎用文字列

        Try
            '-------------------
            '条件SQL構築
            '(抽出条件)
            '-------------------
            If FK02.gstrFK02_Top100 Then
                ' The head ends in "TK.*, ", so FK02.gstrFK02_Sql must begin with further select
                ' columns and carry the FROM and a WHERE, because every condition built below
                ' starts with " AND". FK02.gstrFK02_Top100 is tested as a condition and, when
                ' true, caps the result at 100 rows.
                strSql_Kakko = strSql_Kakko & "SELECT TOP 100 TK.*, "
            Else
                strSql_Kakko = strSql_Kakko & "SELECT TK.*, "
            End If

            '事業区分
            If cboJigyou.SelectedItem IsNot Nothing Then
                ' Rows whose JIGYOU_CD equals the selected item's Tag or is empty both pass;
                ' single quotes are doubled, so a Tag of A'1 becomes 'A''1'. An empty Tag or no
                ' selection adds no condition.
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    strSql_Wk = strSql_Wk & " AND (TK.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            '検索文字列 TOKSK_TBL
            Select Case m_Aimai
                ' Each non-empty term adds its own AND clause, so every term must match. For
                ' example, the terms {"12", "", "7"} give two clauses on TOKSK_CD and skip the
                ' empty one. The pattern is m_TopWiidCard, then the term as returned by
                ' Com06_ForSql, then a trailing %, so any ending after the term is accepted.
                Case enmAimai.Cd
                    For Each strTemp In PI_Bassui
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') "
                    Next
                Case enmAimai.Km
                    For Each strTemp In PI_Bassui
                        ' LOWER on both sides together with the Japanese_CI_AS_KS collation makes
                        ' the comparison case-insensitive while keeping it kana-sensitive.
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                    Next
                Case enmAimai.Nm
                    For Each strTemp In PI_Bassui
                        ' In name mode a term passes if it matches either TOKSK_NM1 or TOKSK_NM2.
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                    Next
            End Select

            ' Unlike the search terms, the kana prefixes are OR-ed, so a row needs to match only
            ' one of them. For example, entries K1 and K2 give AND ( (TK.TOKSK_KM LIKE 'K1%' …) OR
            ' (TK.TOKSK_KM LIKE 'K2%' …) ). These values are only quote-doubled, not passed
            ' through Com06_ForSql, and an empty array adds no condition.
            If m_kensakuKana.Length > 0 Then
                strTemp = ""
                For intCnt = 0 To m_kensakuKana.Length - 1
                    If intCnt = 0 Then
                        strTemp = " (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(intCnt), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strTemp = strTemp & " OR (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(intCnt), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                ' The outer parentheses keep the OR list bound as one condition; without them a
                ' row matching any later kana would pass regardless of the AND filters before it.
                strSql_Wk = strSql_Wk & " AND (" & strTemp & ") "
            End If

            '外国人区分
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '両方にチェックがある場合は条件指定無し
            ElseIf chkGaikoku_No.Checked = True Then
                '日本人のみ条件の場合
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = " & CType(FKDef.genmGaikokuFl.Uti, String) & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                '外国人のみ条件の場合
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = " & CType(FKDef.genmGaikokuFl.Soto, String) & ") "
            Else
                ' With both boxes cleared the filter compares against -1, which is neither the Uti
                ' nor the Soto flag, so rows carrying either flag are excluded rather than every row
                ' being shown.
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = -1) "
            End If

            '-------------------
            'SQL構築
            '-------------------
            strSql = strSql_Kakko & FK02.gstrFK02_Sql & strSql_Wk

            '並び順 
            If cboSortKey.SelectedIndex = 1 Then
                ' A sort key index of 1 means TOKSK_KM, and any other index, including -1 for no
                ' selection, means TOKSK_CD. A sort type index of 1 means DESC, and anything else
                ' means ASC.
                If cboSortType.SelectedIndex = 1 Then
                    ' ORDER BY is appended with no leading space, so the text before it, either
                    ' the last condition or the end of FK02.gstrFK02_Sql when there are no
                    ' conditions, must end in a space or a closing parenthesis.
                    strSql = strSql & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSql = strSql & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    strSql = strSql & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSql = strSql & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            '-------------------
            '得意先マスタ読み込み
            '-------------------
            intErrCode = FK01.gcnnMain.ExecuteAdapter(strSql, m_ds, "")
            ' Both Ok and Inv count as success here. Any other code sets the message and leaves,
            ' and the Finally shows it through ShowOwnedMessage rather than the MessageBox used in
            ' btnOk_Click.
            If intErrCode <> Com01Def.Com01Err.Ok And intErrCode <> Com01Def.Com01Err.Inv Then
                strErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                ShowOwnedMessage(strErrMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '***********************************************************************************
    '   処理概要：請求先の検索
    '   --- --- ---
    '   PI_Bassui           ：検索文字列
    '             
    '***********************************************************************************
    Private Sub SearchSeqsk(ByRef PI_Bassui() As String)
        ' This builds the same query as SearchToksk, with the same head, filters, kana grouping
        ' and sort rules over the TK columns. Only the failure message differs, so a change to
        ' either query has to be repeated in the other to keep them in step.
        Dim intErrCode As Com01Def.Com01Err
        Dim strSql_Wk As String = ""
        Dim strSql_Kakko As String = ""
        Dim strErrMsg As String = ""
        Dim strSql As String = ""

        Dim intCnt As Integer               '汎用カウンタ
        Dim strTemp As String               '汎用文字列

        Try
            '-------------------
            '条件SQL構築
            '(抽出条件)
            '-------------------
            If FK02.gstrFK02_Top100 Then
                ' When this flag is false the SELECT has no row cap, and every row that passes the
                ' filters is loaded into m_ds.
                strSql_Kakko = strSql_Kakko & "SELECT TOP 100 TK.*, "
            Else
                strSql_Kakko = strSql_Kakko & "SELECT TK.*, "
            End If

            '事業区分
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    strSql_Wk = strSql_Wk & " AND (TK.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            '検索文字列 TOKSK_TBL
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTemp In PI_Bassui
                        ' The billing search still filters on TOKSK_CD, TOKSK_KM and
                        ' TOKSK_NM1/NM2, so its rows come from the same TK source as the customer
                        ' search.
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') "
                    Next
                Case enmAimai.Km
                    For Each strTemp In PI_Bassui
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                    Next
                Case enmAimai.Nm
                    For Each strTemp In PI_Bassui
                        If strTemp <> "" Then strSql_Wk = strSql_Wk & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(TK.TOKSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTemp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then
                strTemp = ""
                For intCnt = 0 To m_kensakuKana.Length - 1
                    If intCnt = 0 Then
                        strTemp = " (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(intCnt), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strTemp = strTemp & " OR (TK.TOKSK_KM LIKE '" & Replace(m_kensakuKana(intCnt), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSql_Wk = strSql_Wk & " AND (" & strTemp & ") "
            End If

            '外国人区分
            If chkGaikoku_No.Checked = True And chkGaikoku_Yes.Checked = True Then
                '両方にチェックがある場合は条件指定無し
            ElseIf chkGaikoku_No.Checked = True Then
                '日本人のみ条件の場合
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = " & CType(FKDef.genmGaikokuFl.Uti, String) & ") "
            ElseIf chkGaikoku_Yes.Checked = True Then
                '外国人のみ条件の場合
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = " & CType(FKDef.genmGaikokuFl.Soto, String) & ") "
            Else
                strSql_Wk = strSql_Wk & " AND (TK.GAIKOKU_FL = -1) "
            End If

            '-------------------
            'SQL構築
            '-------------------
            strSql = strSql_Kakko & FK02.gstrFK02_Sql & strSql_Wk

            '並び順 
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    strSql = strSql & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSql = strSql & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    strSql = strSql & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSql = strSql & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            '-------------------
            '得意先マスタ読み込み（請求先取得）
            '-------------------
            intErrCode = FK01.gcnnMain.ExecuteAdapter(strSql, m_ds, "")
            ' The （請求先取得） suffix is the only text that separates this failure message from the one
            ' in SearchToksk.
            If intErrCode <> Com01Def.Com01Err.Ok And intErrCode <> Com01Def.Com01Err.Inv Then
                strErrMsg = "得意先マスタの読み込みに失敗しました。（請求先取得）"
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                ShowOwnedMessage(strErrMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

#End Region

End Class
