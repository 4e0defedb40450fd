' Builds and runs the lookup queries behind a search form for five master tables (sender, product,
' summary text, account and department), and handles the search-mode radio buttons, the clear
' button and grid events. Each Search method starts with SELECT or SELECT TOP 100 and appends the
' shared base text gstrFK02_Sql. It then adds a chain of " AND (...)" conditions from the term
' array and form controls, appends an ORDER BY, and loads the result into the shared dataset m_ds
' through FK01.gcnnMain.ExecuteAdapter. The mode in m_Aimai, set by the radio handlers, decides
' which column the terms are matched against. Failures and exceptions are gathered into one
' message that the Finally block shows.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'ﾓｼﾞｭｰﾙ名 

    '頭に付けるワイルドカード

    '曖昧検索の条件

    '検索用カナ

    '表示データ格納用データセット(商品マスタのコンボボックスセットに利用)

    '送付元マスタの読み込み
    Private Sub SearchSoufu(ByRef PI_Bassui() As String)
        ' 言語Err holds the status returned by ExecuteAdapter. strMain collects the WHERE fragments,
        ' each starting with " AND", so gstrFK02_Sql must already end in a WHERE clause for the
        ' joined text to be valid SQL.
        Dim 言語Err As Com01Def.Com01Err
        Dim strMain As String = ""
        Dim strSub1 As String
        Dim strErrorMsg As String = ""
        Dim strSeikei As String = ""
        Dim strSql As String = ""

        strErrorMsg = ""

        Try
            '件数指定をする場合（バックアップを考慮する必要あり！！！）
            If FK02.gstrFK02_Top100 Then
                ' The module flag caps the result at 100 rows. The column list and FROM clause
                ' come from gstrFK02_Sql, which is appended right after this keyword.
                strSql = strSql + "SELECT TOP 100 "
            Else
                strSql = strSql + "SELECT "
            End If

            '検索抜取条件のセット
            If m_Aimai = enmAimai.Cd Then                               '送付元コード
                ' Each non-empty term adds its own AND clause, so a row must match every term. For
                ' example, terms {"A1","","B"} give two clauses, one for A1 and one for B, and the
                ' empty entry is skipped. m_TopWiidCard goes before each term and % after it, so
                ' each term is a prefix pattern unless m_TopWiidCard widens it.
                For Each strSub1 In PI_Bassui
                    If strSub1 = "" Then
                        Continue For
                    End If
                    strMain += " AND (SF.SOUFU_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub1, False) & "%') "
                Next
            ElseIf m_Aimai = enmAimai.Km Then                           '送付元カナ
                For Each strSub1 In PI_Bassui
                    If strSub1 = "" Then
                        Continue For
                    End If
                    ' Japanese_CI_AS_KS ignores case and, because it has no WS part, ignores
                    ' character width. Half-width kana typed in the box can therefore match
                    ' full-width data, while hiragana and katakana still differ.
                    strMain += " AND (SF.SOUFU_KM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub1, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                Next
            ElseIf m_Aimai = enmAimai.Nm Then                           '送付元名
                For Each strSub1 In PI_Bassui
                    If strSub1 = "" Then
                        Continue For
                    End If
                    ' A term matches if it is found in either name column. The two columns are
                    ' ORed inside one AND group, so several terms still must all match, each in
                    ' NM1 or NM2.
                    strMain += " AND ((SF.SOUFU_NM1 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub1, False) & "%' COLLATE Japanese_CI_AS_KS ) " _
                            & "OR (SF.SOUFU_NM2 LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub1, False) & "%' COLLATE Japanese_CI_AS_KS ))"
                Next
            End If
            '検索用カナ
            If m_kensakuKana.Length > 0 Then
                ' m_kensakuKana is read without a Nothing check, so it must be an array, possibly
                ' empty. Its entries are ORed into one AND group. For example, {"ア","カ"} gives "
                ' AND ( (SF.SOUFU_KM LIKE 'ア%' ...) OR (SF.SOUFU_KM LIKE 'カ%' ...) ) ". Unlike the
                ' term loop, only quotes are doubled and no leading wildcard is added, so these
                ' are always prefix matches.
                strSub1 = ""
                Dim i As Integer = 0
                For i = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        strSub1 = " (SF.SOUFU_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strSub1 = strSub1 & " OR (SF.SOUFU_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next i
                strMain = strMain & " AND (" & strSub1 & ") "
            End If

            ' ORDER BY is appended without a leading space. It relies on the text before it ending
            ' in a space or a closing parenthesis, which the condition fragments and gstrFK02_Sql
            ' must keep.
            strSeikei = strSql & gstrFK02_Sql & strMain

            'ｿｰﾄ順指定
            If cboSortKey.SelectedIndex = 1 Then                                'ソート順カナ
                ' cboSortKey index 1 sorts by the kana column. Any other index, including -1 for
                ' no selection, sorts by code. cboSortType index 1 means descending; any other
                ' value means ascending.
                If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                    strSeikei &= "ORDER BY SF.SOUFU_KM DESC"
                Else                                                            ' 昇順：ASC
                    strSeikei &= "ORDER BY SF.SOUFU_KM ASC"
                End If
            Else                                                                'ソート順コード
                If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                    strSeikei &= "ORDER BY SF.SOUFU_CD DESC"
                Else                                                            ' 昇順：ASC
                    strSeikei &= "ORDER BY SF.SOUFU_CD ASC"
                End If
            End If
            ' 送付元マスタ読み込み
            言語Err = FK01.gcnnMain.ExecuteAdapter(strSeikei, m_ds, "")
            ' Both Ok and Inv count as success. Any other status sets the message and leaves
            ' through Exit Sub, which still runs Finally, so the message is shown exactly once.
            If 言語Err <> Com01Def.Com01Err.Ok And 言語Err <> Com01Def.Com01Err.Inv Then
                strErrorMsg = "送付元マスタの読み込みに失敗しました。"
                Exit Sub
            End If
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with the
            ' form's type name and the method name under the exception text.
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strErrorMsg = ex.Message & ControlChars.CrLf + ControlChars.CrLf _
                & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            ' Only a non-empty message is shown. A successful load leaves strErrorMsg empty and
            ' returns silently with the data in m_ds.
            If strErrorMsg <> "" Then
                ShowOwnedMessage(strErrorMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '商品マスタの読み込み
    Private Sub SearchHin(ByRef PI_Bassui() As String)
        Dim 言語Err As Com01Def.Com01Err
        Dim strMain As String = ""
        Dim strSub As String
        Dim strSub1 As String
        Dim strErrorMsg As String = ""
        Dim strSeikei As String = ""
        Dim strSql As String = ""

        strErrorMsg = ""

        Try
            '件数指定をする場合（バックアップを考慮する必要あり！！！）
            If FK02.gstrFK02_Top100 Then
                strSql = strSql + "SELECT TOP 100 "
            Else
                strSql = strSql + "SELECT "
            End If

            '得意先・仕入先
            If lblBassui1.Text = "" Then        'なにもしない。

            ElseIf lblBassui1.Text = "得意先" Then
                ' The label text decides which partner column is filtered. "得意先" filters the
                ' customer code, "仕入先" filters the supplier code, and any other text adds no
                ' condition. The match is exact, with quotes doubled.
                If txtBassui1_Cd.Text <> "" Then
                    strMain += " AND (HN.TOKSK_CD = '" & txtBassui1_Cd.Text.Replace("'", "''") & "')"
                End If
            ElseIf lblBassui1.Text = "仕入先" Then
                If txtBassui1_Cd.Text <> "" Then
                    strMain += " AND (HN.SIRSK_CD = '" & txtBassui1_Cd.Text.Replace("'", "''") & "')"
                End If
            End If

            '事業所
            If Not cboJigyou.SelectedItem Is Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' Rows with an empty JIGYOU_CD are kept for every office, so shared products
                    ' appear whichever office is selected. An item whose Tag text is empty adds no
                    ' filter.
                    strMain += " AND (HN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString() & "' OR HN.JIGYOU_CD = '')"
                End If
            End If

            '品分類１
            If txtHinBnrCd1.Text <> "" Then
                ' Each product classification box adds an exact-match condition only when it holds
                ' text. The six conditions are ANDed together.
                strMain += " AND (HN.HIN_BNR_CD1 = '" & txtHinBnrCd1.Text.Replace("'", "''") & "')"
            End If
            '品分類２
            If txtHinBnrCd2.Text <> "" Then
                strMain += " AND (HN.HIN_BNR_CD2 = '" & txtHinBnrCd2.Text.Replace("'", "''") & "')"
            End If
            '品分類３
            If txtHinBnrCd3.Text <> "" Then
                strMain += " AND (HN.HIN_BNR_CD3 = '" & txtHinBnrCd3.Text.Replace("'", "''") & "')"
            End If
            '品分類４
            If txtHinBnrCd4.Text <> "" Then
                strMain += " AND (HN.HIN_BNR_CD4 = '" & txtHinBnrCd4.Text.Replace("'", "''") & "')"
            End If
            '品分類５
            If txtHinBnrCd5.Text <> "" Then
                strMain += " AND (HN.HIN_BNR_CD5 = '" & txtHinBnrCd5.Text.Replace("'", "''") & "')"
            End If
            '品分類６
            If txtHinBnrCd6.Text <> "" Then
                strMain += " AND (HN.HIN_BNR_CD6 = '" & txtHinBnrCd6.Text.Replace("'", "''") & "')"
            End If
            '構成
            If chkKousei_Nasi.Checked = True And chkKousei_Kansei.Checked = True And chkKousei_Set.Checked = True Then
                '3つ全てチェックされていた場合、絞り込みしない
            Else
                '2つもしくは1つチェックされていた場合、絞り込みを作成
                Dim kouseiAry As New List(Of String)
                ' The three checkboxes map to KOUSEI_FL values 0, 1 and 2. For example, with only
                ' Nasi and Set checked, the result is " AND ( HN.KOUSEI_FL = 0  OR  HN.KOUSEI_FL =
                ' 2 )".
                If chkKousei_Nasi.Checked Then
                    kouseiAry.Add(" HN.KOUSEI_FL = " & 0 & " ")
                End If
                If chkKousei_Kansei.Checked Then
                    kouseiAry.Add(" HN.KOUSEI_FL = " & 1 & " ")
                End If
                If chkKousei_Set.Checked Then
                    kouseiAry.Add(" HN.KOUSEI_FL = " & 2 & " ")
                End If
                ' A single value is wrapped directly. With several values, each is followed by "
                ' OR " except the last, which closes the parenthesis opened before the loop.
                If kouseiAry.Count = 1 Then
                    strMain += " AND (" & kouseiAry(0) & ")"
                Else
                    strMain += " AND ("
                    For i As Integer = 0 To kouseiAry.Count - 1
                        If i = kouseiAry.Count - 1 Then
                            strMain += kouseiAry(i) & ")"
                        Else
                            strMain += kouseiAry(i) & " OR "
                        End If
                    Next
                End If
            End If
            '諸経費
            If chkSyokeihiOff.Checked = True And chkSyokeihiOn.Checked = True Then
                '2つともチェックされていた場合、絞り込みしない
            Else
                '1つチェックされていた場合、絞り込みを作成
                Dim SyokeihiAry As New List(Of String)
                ' The two checkboxes map to SYOKEIHI_FL 0 and 1. With exactly one checked, only
                ' that flag value is kept.
                If chkSyokeihiOff.Checked Then
                    SyokeihiAry.Add(" HN.SYOKEIHI_FL = 0 ")
                End If
                If chkSyokeihiOn.Checked Then
                    SyokeihiAry.Add(" HN.SYOKEIHI_FL = 1 ")
                End If
                If SyokeihiAry.Count = 1 Then
                    strMain += " AND (" & SyokeihiAry(0) & ")"
                Else
                    strMain += " AND ("
                    For i As Integer = 0 To SyokeihiAry.Count - 1
                        If i = SyokeihiAry.Count - 1 Then
                            strMain += SyokeihiAry(i) & ")"
                        Else
                            strMain += SyokeihiAry(i) & " OR "
                        End If
                    Next
                End If
            End If

            If m_Aimai = enmAimai.Cd Then                               '品コード
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (HN.HIN_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') "
                Next
            ElseIf m_Aimai = enmAimai.Km Then                           '品カナ
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    ' LOWER is applied to both the column and the pattern, on top of the
                    ' case-insensitive collation, so the case of Latin letters never affects the
                    ' match.
                    strMain += " AND (LOWER(HN.HIN_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                Next
            ElseIf m_Aimai = enmAimai.Nm Then
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If                                              '品名
                    ' Each term may match HIN_NM or HIN_NM2. The pair is grouped so that the OR
                    ' stays inside that term's AND clause.
                    strMain += " AND ((LOWER(HN.HIN_NM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                            & "OR (LOWER(HN.HIN_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS )) "
                Next
            End If
            '検索用カナ
            If m_kensakuKana.Length > 0 Then
                ' Same OR-group of kana prefixes as in the sender search, applied to HIN_KM.
                strSub1 = ""
                Dim i As Integer = 0
                For i = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        strSub1 = " (HN.HIN_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strSub1 = strSub1 & " OR (HN.HIN_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next i
                strMain = strMain & " AND (" & strSub1 & ") "
            End If

            ' The SQL text is built in both branches below, but only the non-narrowing branch
            ' sends it to the database.
            strSeikei = strSql & gstrFK02_Sql & strMain

            'ｿｰﾄ順指定
            If cboSortKey.SelectedIndex = 1 Then                                'ソート順カナ
                If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                    strSeikei &= "ORDER BY HN.HIN_KM DESC"
                Else                                                            ' 昇順：ASC
                    strSeikei &= "ORDER BY HN.HIN_KM ASC"
                End If
            Else                                                                'ソート順コード
                If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                    strSeikei &= "ORDER BY HN.HIN_CD DESC"
                Else                                                            ' 昇順：ASC
                    strSeikei &= "ORDER BY HN.HIN_CD ASC"
                End If
            End If

            '抽出後にデータを間引く(何列か非表示の場合、行がスカスカになる場合がある)
            If chkSiborikomi.Visible = True And chkSiborikomi.Checked Then
                ' When narrowing is on, no query is run. Instead the rows already in
                ' m_ds.Tables(0) are filtered again. The SQL fragments are rewritten into
                ' DataTable.Select syntax: Substring(4) drops the leading " AND", and the table
                ' alias, LOWER and the collation clause are removed. For example, " AND (HN.HIN_CD
                ' LIKE 'A%') " becomes " (HIN_CD LIKE 'A%') ". This requires a previous search to
                ' have filled table 0.
                Dim strWhere As String = strMain
                If strWhere <> "" Then
                    strWhere = strWhere.Substring(4)
                    strWhere = strWhere.Replace("HN.", "")
                    strWhere = strWhere.Replace("LOWER", "")
                    strWhere = strWhere.Replace("COLLATE Japanese_CI_AS_KS", "")
                End If
                Dim dtHin As New DataTable
                Dim drHin() As DataRow
                ' Clone copies only the schema, so dtHin starts empty and receives just the
                ' selected rows, in the order Select returns them.
                dtHin = m_ds.Tables(0).Clone
                ' These sort expressions mirror the ORDER BY choices above, using plain column
                ' names because the in-memory table has no alias.
                If cboSortKey.SelectedIndex = 1 Then                                'ソート順カナ
                    If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                        drHin = m_ds.Tables(0).Select(strWhere, "HIN_KM DESC")
                    Else                                                            ' 昇順：ASC
                        drHin = m_ds.Tables(0).Select(strWhere, "HIN_KM ASC")
                    End If
                Else                                                                'ソート順コード
                    If cboSortType.SelectedIndex = 1 Then                           ' 降順：DESC
                        drHin = m_ds.Tables(0).Select(strWhere, "HIN_CD DESC")
                    Else                                                            ' 昇順：ASC
                        drHin = m_ds.Tables(0).Select(strWhere, "HIN_CD ASC")
                    End If
                End If

                ' ImportRow copies each row into the new table, since a DataRow cannot belong to
                ' two tables.
                For i As Integer = 0 To drHin.Length - 1
                    dtHin.ImportRow(drHin(i))
                Next
                ' Add appends at the end of the collection. The narrowed table is back at index 0
                ' only when m_ds held a single table.
                m_ds.Tables.RemoveAt(0)
                m_ds.Tables.Add(dtHin)
            Else
                '商品マスタ読み込み
                言語Err = FK01.gcnnMain.ExecuteAdapter(strSeikei, m_ds, "")
                ' Same success rule as the other loads: Ok or Inv are accepted, and anything else
                ' reports a read failure for the product master.
                If 言語Err <> Com01Def.Com01Err.Ok And 言語Err <> Com01Def.Com01Err.Inv Then
                    strErrorMsg = "商品マスタの読み込みに失敗しました。"
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strErrorMsg = ex.Message & ControlChars.CrLf + ControlChars.CrLf _
                & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            If strErrorMsg <> "" Then
                ShowOwnedMessage(strErrorMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '摘要マスタの読み込み
    Private Sub SearchTekiyou(ByRef PI_Bassui() As String)
        Dim 言語Err As Com01Def.Com01Err
        Dim strMain As String = ""
        Dim strSub As String
        Dim strErrorMsg As String = ""
        Dim strSeikei As String = ""
        Dim strSql As String = ""

        strErrorMsg = ""

        Try
            '件数指定をする場合（バックアップを考慮する必要あり！！！）
            If FK02.gstrFK02_Top100 Then
                strSql = strSql + "SELECT TOP 100 "
            Else
                strSql = strSql + "SELECT "
            End If

            ' Only code and name modes add term conditions here. In kana mode no term filter is
            ' applied, so the query returns every row the base SQL allows, up to the TOP limit.
            If m_Aimai = enmAimai.Cd Then                               '摘要コード
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (TY.TEKI_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') "
                Next
            ElseIf m_Aimai = enmAimai.Nm Then                           '摘要名
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND ((LOWER(TY.TEKI_NM1) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                            & "OR (LOWER(TY.TEKI_NM2) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                Next
            End If

            ' No kana list or other form filters apply to this table, so only the term conditions
            ' follow the base SQL.
            strSeikei = strSql & gstrFK02_Sql & strMain

            'ｿｰﾄ順指定
            If cboSortType.SelectedIndex = 1 Then                   ' 降順：DESC
                ' This table is always sorted by code; the sort-key choice is ignored and only the
                ' direction applies.
                strSeikei &= "ORDER BY TY.TEKI_CD DESC"
            Else                                                    ' 昇順：ASC
                strSeikei &= "ORDER BY TY.TEKI_CD ASC"
            End If
            ' 摘要マスタ読み込み
            言語Err = FK01.gcnnMain.ExecuteAdapter(strSeikei, m_ds, "")
            If 言語Err <> Com01Def.Com01Err.Ok And 言語Err <> Com01Def.Com01Err.Inv Then
                strErrorMsg = "摘要マスタの読み込みに失敗しました。"
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strErrorMsg = ex.Message & ControlChars.CrLf + ControlChars.CrLf _
                & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            If strErrorMsg <> "" Then
                ShowOwnedMessage(strErrorMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '口座マスタの読み込み
    Private Sub SearchKoza(ByRef PI_Bassui() As String)
        Dim 言語Err As Com01Def.Com01Err
        Dim strMain As String = ""
        Dim strSub As String
        Dim strErrorMsg As String = ""
        Dim strSeikei As String = ""
        Dim strSql As String = ""

        strErrorMsg = ""

        Try
            '件数指定をする場合（バックアップを考慮する必要あり！！！）
            If FK02.gstrFK02_Top100 Then
                strSql = strSql + "SELECT TOP 100 "
            Else
                strSql = strSql + "SELECT "
            End If

            If m_Aimai = enmAimai.Cd Then           '口座コード
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (KO.KOZA_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') "
                Next

            ElseIf m_Aimai = enmAimai.Km Then       'カナ名
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    ' The kana match has no COLLATE clause, so it uses the column's own collation,
                    ' not the width-insensitive one used elsewhere.
                    strMain += " AND (KO.KANAMEIGI LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') "
                Next

            ElseIf m_Aimai = enmAimai.Nm Then

                For Each strSub In PI_Bassui            '口座名
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (KO.KOZA_NM LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%' COLLATE Japanese_CI_AS_KS )"
                Next
            End If

            strSeikei = strSql & gstrFK02_Sql & strMain

            'ｿｰﾄ順指定
            If cboSortKey.SelectedIndex = 1 Then                    'ソート順カナ
                If cboSortType.SelectedIndex = 1 Then               ' 降順：DESC
                    ' Sort key index 1 orders by the kana name column; otherwise rows are ordered
                    ' by account code.
                    strSeikei &= "ORDER BY KO.KANAMEIGI DESC"
                Else                                                ' 昇順：ASC
                    strSeikei &= "ORDER BY KO.KANAMEIGI ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then               ' 降順：DESC
                    strSeikei &= "ORDER BY KO.KOZA_CD DESC"
                Else                                                ' 昇順：ASC
                    strSeikei &= "ORDER BY KO.KOZA_CD ASC"
                End If
            End If
            ' 口座マスタ読み込み
            言語Err = FK01.gcnnMain.ExecuteAdapter(strSeikei, m_ds, "")
            If 言語Err <> Com01Def.Com01Err.Ok And 言語Err <> Com01Def.Com01Err.Inv Then
                strErrorMsg = "口座マスタの読み込みに失敗しました。"
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strErrorMsg = ex.Message & ControlChars.CrLf + ControlChars.CrLf _
                & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            If strErrorMsg <> "" Then
                ShowOwnedMessage(strErrorMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '部署マスタの読み込み
    Private Sub SearchBusyo(ByRef PI_Bassui() As String)
        Dim 言語Err As Com01Def.Com01Err
        Dim strMain As String = ""
        Dim strSub As String
        Dim strSub1 As String
        Dim strErrorMsg As String = ""
        Dim strSeikei As String = ""
        Dim strSql As String = ""

        strErrorMsg = ""

        Try
            '件数指定をする場合（バックアップを考慮する必要あり！！！）
            If FK02.gstrFK02_Top100 Then
                strSql = strSql + "SELECT TOP 100 "
            Else
                strSql = strSql + "SELECT "
            End If

            If m_Aimai = enmAimai.Cd Then                               '部署コード
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (BS.BUSYO_CD LIKE '" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') "
                Next
            ElseIf m_Aimai = enmAimai.Km Then
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    ' Kana and name modes lower-case both sides and use the Japanese collation, as
                    ' in the product search.
                    strMain += " AND (LOWER(BS.BUSYO_KM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                Next
            ElseIf m_Aimai = enmAimai.Nm Then                           '部署名
                For Each strSub In PI_Bassui
                    If strSub = "" Then
                        Continue For
                    End If
                    strMain += " AND (LOWER(BS.BUSYO_NM) LIKE LOWER('" & m_TopWiidCard & Com06.Com06_ForSql(strSub, False) & "%') COLLATE Japanese_CI_AS_KS )"
                Next
            End If
            '検索用カナ
            If m_kensakuKana.Length > 0 Then
                strSub1 = ""
                Dim i As Integer = 0
                For i = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        ' Same OR-group of kana prefixes as the other searches, applied to
                        ' BUSYO_KM.
                        strSub1 = " (BS.BUSYO_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strSub1 = strSub1 & " OR (BS.BUSYO_KM LIKE '" & m_kensakuKana(i).Replace("'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next i
                strMain = strMain & " AND (" & strSub1 & ") "
            End If

            strSeikei = strSql & gstrFK02_Sql & strMain

            'ｿｰﾄ順指定
            If cboSortType.SelectedIndex = 1 Then                       ' 降順：DESC
                ' Departments are always ordered by code; only the direction from cboSortType is
                ' used.
                strSeikei &= "ORDER BY BS.BUSYO_CD DESC"
            Else                                                        ' 昇順：ASC
                strSeikei &= "ORDER BY BS.BUSYO_CD ASC"
            End If
            ' 部署マスタ読み込み
            言語Err = FK01.gcnnMain.ExecuteAdapter(strSeikei, m_ds, "")
            If 言語Err <> Com01Def.Com01Err.Ok And 言語Err <> Com01Def.Com01Err.Inv Then
                strErrorMsg = "部署マスタの読み込みに失敗しました。"
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strErrorMsg = ex.Message & ControlChars.CrLf + ControlChars.CrLf _
                & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                & sf.GetMethod().Name
        Finally
            If strErrorMsg <> "" Then
                ShowOwnedMessage(strErrorMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    '曖昧検索の条件切替
    Private Sub radBassuiCd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiCd.CheckedChanged
        ' The guard makes re-selecting the current mode do nothing. An actual mode change clears
        ' the term box, because a term typed for one column rarely fits another. It also sets the
        ' IME to the code input mode held in gusrEditerCharSet_MstCd.
        If m_Aimai <> enmAimai.Cd Then
            m_Aimai = enmAimai.Cd
            txtAimai.Text = ""
            txtAimai.ImeMode = gusrEditerCharSet_MstCd.ImeMode
        End If
    End Sub

    Private Sub radBassuiKm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiKm.CheckedChanged
        ' Kana mode switches input to half-width katakana to suit the kana columns, and clears the
        ' old term.
        If m_Aimai <> enmAimai.Km Then
            m_Aimai = enmAimai.Km
            txtAimai.Text = ""
            txtAimai.ImeMode = ImeMode.KatakanaHalf
        End If
    End Sub

    Private Sub radBassuiNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiNm.CheckedChanged
        ' Name mode switches input to hiragana for kanji conversion, and clears the old term.
        If m_Aimai <> enmAimai.Nm Then
            m_Aimai = enmAimai.Nm
            txtAimai.Text = ""
            txtAimai.ImeMode = ImeMode.Hiragana
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Only the office choice, the term box and the partner code and name are reset. The
        ' classification codes, checkboxes and sort choices keep their values.
        cboJigyou.SelectedIndex = 0
        txtAimai.Text = ""
        txtBassui1_Cd.Text = ""
        lblBassui1_Rm.Text = ""
    End Sub

    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' A double-click in the grid acts like the OK button. Nothing is passed for sender and e,
        ' so btnOk_Click must not depend on either argument.
        btnOk_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Entering and leaving the grid currently do nothing; both handlers are empty.
    ''' </summary>
    Private Sub spdMain_Enter(sender As Object, e As EventArgs) Handles spdMain.Enter
    End Sub
    Private Sub spdMain_Leave(sender As Object, e As EventArgs) Handles spdMain.Leave
    End Sub
End Class
