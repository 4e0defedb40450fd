Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '曖昧条件

#Region "マスタ検索用関数集"

    ''' <summary>
    ''' Builds one SELECT string from fragments and runs it with gcnnMain.ExecuteAdapter, which
    ''' fills m_ds. The fragments go in this order: the TOP choice, gstrFK02_Sql, the extra
    ''' conditions, then ORDER BY. Errors do not reach the caller. They end up in strMsg and are
    ''' shown once by the Finally block.
    ''' </summary>
    Private Sub SearchSirsk(ByRef PI_Bassui As String())
        '-------------------------------------------------------------------------------
        '   仕入先の検索 
        '
        '   引 数:PI_Bassui()      (I ) 検索文字列（配列）
        '-------------------------------------------------------------------------------

        Dim rtn As Com01Def.Com01Err

        ' Every fragment added here begins with " AND ". gstrFK02_Sql must therefore already end
        ' inside a WHERE clause that these conditions can extend. When strWhere stays empty, the
        ' query adds no extra filters.
        Dim strWhere As String = ""
        Dim strTmp As String
        Dim strSQL As String = ""
        Dim strSELECT As String = ""
        ' strMsg is the only failure signal in this method. The Finally block opens a message only
        ' when strMsg is non-empty.
        Dim strMsg As String = ""

        Try
            If gstrFK02_Top100 Then
                ' The select list ends with a comma, so gstrFK02_Sql must begin with further
                ' columns. TOP is applied after the ORDER BY added below, so the rows kept are the
                ' first 100 in the chosen sort order.
                strSELECT = strSELECT & "SELECT TOP 100 SK.*, "
            Else
                strSELECT = strSELECT & "SELECT SK.*, "
            End If

            '事業所
            If IsNothing(cboJigyou.SelectedItem) = False AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' Rows with a blank JIGYOU_CD pass for any chosen office. For example, a Tag of
                ' "01" keeps rows with "01" or "". When nothing is selected, or the Tag is blank,
                ' no office condition is added.
                strWhere = strWhere & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
            End If

            ' m_Aimai picks the single column group that every search term is matched against. A
            ' value outside the three cases adds no term conditions at all.
            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' Each non-empty term adds its own AND clause, so every term must
                            ' match the same code. For example, the terms {"12", "", "5"} add two
                            ' clauses, and an empty array adds none. Whatever m_TopWiidCard holds
                            ' goes in front of each term, and the trailing % makes the match
                            ' open-ended at the end.
                            strWhere = strWhere & " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' LOWER on both sides, together with the CI collation, makes letter
                            ' case irrelevant. KS keeps hiragana and katakana distinct, and AS
                            ' keeps accents significant.
                            strWhere = strWhere & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' For names, a term passes if either NM1 or NM2 matches it. Separate
                            ' terms are still ANDed, so each term must be found in one of the two
                            ' columns. The term is passed through Com06_ForSql once for each
                            ' column.
                            strWhere = strWhere & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                                                & "OR (LOWER(SK.SIRSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            ' m_kensakuKana must be an array. Nothing would throw at .Length, and the Catch block
            ' would report the exception. An empty array adds no kana condition.
            If m_kensakuKana.Length > 0 Then

                Dim strKanaSQL As String
                strKanaSQL = ""
                ' The first prefix opens the group and the rest join it with OR. A row passes if
                ' its kana name starts with any one of them. For example, the entries P and Q give
                ' " AND ( (…LIKE 'P%'…) OR (…LIKE 'Q%'…) ) ".
                For ii = 0 To UBound(m_kensakuKana)
                    If ii = 0 Then
                        strKanaSQL = " (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strKanaSQL = strKanaSQL & " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                ' The OR group is wrapped in parentheses and ANDed once. It narrows what the term
                ' conditions already matched and does not widen it.
                strWhere = strWhere & " AND (" & strKanaSQL & ") "
            End If

            ' The two check boxes map to four cases. Both checked adds no condition. Only No
            ' checked gives flag 0. Only Yes checked gives flag 1. Neither checked gives the -1
            ' condition.
            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
                '全てにチェックが入っていたら何もしない

            ElseIf chkGaikoku_No.Checked Then
                ' The integer is joined as text, producing " AND (SK.GAIKOKU_FL = 0) ".
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = " & 0 & ") "

            ElseIf chkGaikoku_Yes.Checked Then
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = " & 1 & ") "

            Else
                '全てチェックが外されている場合はデータを表示しない
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = -1) "
            End If

            '全体ＳＱＬの作成
            strSQL = strSELECT & gstrFK02_Sql & strWhere

            '並べ替え条件の追加
            If Me.cboSortKey.SelectedIndex = 1 Then
                ' When cboSortKey is at index 1, rows sort by the kana name. Any other index,
                ' including -1 for no selection, sorts by code. Index 1 of cboSortType gives DESC
                ' and anything else gives ASC. ORDER BY is joined with no leading space, so the
                ' text before it must end in a space or a closing parenthesis.
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY SK.SIRSK_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY SK.SIRSK_KM ASC"
                End If

            Else
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' Inv is accepted alongside Ok, as in the history lookups of this program where Inv
            ' marks an empty result. A search with no hits therefore shows no message. On any
            ' other code, Exit Try jumps straight to the Finally block.
            rtn = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                strMsg = "仕入先マスタの読み込みに失敗しました。"
                Exit Try
            End If

        Catch ex As Exception
            ' GetFrame(0) is this method itself. The message ends with the class and method name,
            ' and the exception is not rethrown.
            Dim lcCurrentStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + lcCurrentStack.GetMethod().ReflectedType.ToString + vbCrLf + lcCurrentStack.GetMethod().Name
        Finally
            ' This runs for both failure paths and shows at most one message per call. A
            ' successful search leaves strMsg empty.
            If strMsg <> "" Then
                ShowOwnedMessage(strMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the same conditions on the same SK columns as SearchSirsk, including the overseas flag,
    ''' and sorts the same way. Only the failure text differs. Which table is read is decided by
    ''' gstrFK02_Sql.
    ''' </summary>
    Private Sub SearchSihsk(ByRef PI_Bassui As String())
        '-------------------------------------------------------------------------------
        '   支払先の検索 
        '
        '   引 数:PI_Bassui      (I ) 検索文字列（ファンクションキーの検索と同じもの）
        '-------------------------------------------------------------------------------

        Dim rtn As Com01Def.Com01Err

        Dim strWhere As String = ""
        Dim strTmp As String
        Dim strSQL As String = ""
        Dim strSELECT As String = ""
        Dim strMsg As String = ""

        Try
            If gstrFK02_Top100 Then
                strSELECT = strSELECT & "SELECT TOP 100 SK.*, "
            Else
                strSELECT = strSELECT & "SELECT SK.*, "
            End If

            '事業所
            If IsNothing(cboJigyou.SelectedItem) = False AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' Same office rule as the supplier search: a blank JIGYOU_CD passes for any chosen
                ' office.
                strWhere = strWhere & " AND (SK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR SK.JIGYOU_CD = '')"
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            strWhere = strWhere & " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            strWhere = strWhere & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            strWhere = strWhere & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                                                & "OR (LOWER(SK.SIRSK_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            ' Same kana prefix group as the supplier search, matched on SK.SIRSK_KM.
            If m_kensakuKana.Length > 0 Then

                Dim strKanaSQL As String
                strKanaSQL = ""
                For ii = 0 To UBound(m_kensakuKana)
                    If ii = 0 Then
                        strKanaSQL = " (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strKanaSQL = strKanaSQL & " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhere = strWhere & " AND (" & strKanaSQL & ") "
            End If

            If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
                '全てにチェックが入っていたら何もしない

            ElseIf chkGaikoku_No.Checked Then
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = " & 0 & ") "

            ElseIf chkGaikoku_Yes.Checked Then
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = " & 1 & ") "

            Else
                '全てチェックが外されている場合はデータを表示しない
                strWhere = strWhere & " AND (SK.GAIKOKU_FL = -1) "
            End If

            '全体ＳＱＬの作成
            strSQL = strSELECT & gstrFK02_Sql & strWhere

            '並べ替え条件の追加
            If Me.cboSortKey.SelectedIndex = 1 Then
                ' Same sort choice: index 1 of cboSortKey sorts by kana name, otherwise by code.
                ' Index 1 of cboSortType gives descending order.
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY SK.SIRSK_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY SK.SIRSK_KM ASC"
                End If

            Else
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' The results replace the contents of m_ds, the same dataset the other searches fill.
            rtn = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")

            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                strMsg = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
                Exit Try
            End If

        Catch ex As Exception
            Dim lcCurrentStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + lcCurrentStack.GetMethod().ReflectedType.ToString + vbCrLf + lcCurrentStack.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ShowOwnedMessage(strMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads through the NN alias and adds an exact customer filter from txtBassui1_Cd. Unlike the
    ''' supplier searches, it has no overseas condition.
    ''' </summary>
    Private Sub SearchNounyu(ByRef PI_Bassui As String())
        '-------------------------------------------------------------------------------
        '   納入先の検索
        '
        '   引 数:PI_Bassui      (I ) 検索文字列
        '-------------------------------------------------------------------------------

        Dim rtn As Com01Def.Com01Err

        Dim strWhere As String = ""
        Dim strTmp As String
        Dim strSQL As String = ""
        Dim strSELECT As String = ""
        Dim strMsg As String = ""

        Try
            If gstrFK02_Top100 Then
                ' No columns are named here, so the whole select list comes from gstrFK02_Sql.
                strSELECT = strSELECT & "SELECT TOP 100 "
            Else
                strSELECT = strSELECT & "SELECT "
            End If

            '得意先指定がある場合
            If txtBassui1_Cd.Text <> "" Then
                ' This is an exact equality match, not a LIKE, so only that one customer's rows
                ' remain. Single quotes are doubled to follow SQL Server literal syntax. A blank
                ' box leaves customers unfiltered.
                strWhere = strWhere & " AND (NN.TOKSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            '事業所
            If IsNothing(cboJigyou.SelectedItem) = False AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' A blank NN.JIGYOU_CD also passes for any chosen office.
                strWhere = strWhere & " AND (NN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR NN.JIGYOU_CD = '')"
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' Each non-empty term must prefix-match NOUNYU_CD, with the terms
                            ' ANDed together.
                            strWhere = strWhere & " AND (NN.NOUNYU_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            strWhere = strWhere & " AND (LOWER(NN.NOUNYU_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' A term passes if either name column matches it, and every term must
                            ' pass.
                            strWhere = strWhere & " AND ((LOWER(NN.NOUNYU_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                                                & "OR (LOWER(NN.NOUNYU_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            ' Kana prefixes are ORed within one group, matched on NOUNYU_KM, and the group is
            ' ANDed with the rest.
            If m_kensakuKana.Length > 0 Then

                Dim strKanaSQL As String
                strKanaSQL = ""
                For ii = 0 To UBound(m_kensakuKana)
                    If ii = 0 Then
                        strKanaSQL = " (NN.NOUNYU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strKanaSQL = strKanaSQL & " OR (NN.NOUNYU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhere = strWhere & " AND (" & strKanaSQL & ") "
            End If

            '全体ＳＱＬの作成
            strSQL = strSELECT & gstrFK02_Sql & strWhere

            '並べ替え条件の追加
            If Me.cboSortKey.SelectedIndex = 1 Then
                ' Index 1 of cboSortKey sorts by NOUNYU_KM. Any other index sorts by NOUNYU_CD.
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY NN.NOUNYU_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY NN.NOUNYU_KM ASC"
                End If

            Else
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY NN.NOUNYU_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY NN.NOUNYU_CD ASC"
                End If
            End If

            ' Inv is treated like Ok, so zero rows produce no message.
            rtn = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")

            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                strMsg = "納入先マスタの読み込みに失敗しました。"
                Exit Try
            End If

        Catch ex As Exception
            Dim lcCurrentStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + lcCurrentStack.GetMethod().ReflectedType.ToString + vbCrLf + lcCurrentStack.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ShowOwnedMessage(strMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as SearchNounyu but through the CS alias. Here txtBassui1_Cd narrows by SIRSK_CD
    ''' instead of a customer code. There is no overseas condition.
    ''' </summary>
    Private Sub SearchChokuso(ByRef PI_Bassui As String())
        '-------------------------------------------------------------------------------
        '   直送先の検索 
        '
        '   引 数:PI_Bassui      (I ) 検索文字列（配列）
        '-------------------------------------------------------------------------------

        Dim rtn As Com01Def.Com01Err

        Dim strWhere As String = ""
        Dim strTmp As String
        Dim strSQL As String = ""
        Dim strSELECT As String = ""
        Dim strMsg As String = ""

        Try
            If gstrFK02_Top100 Then
                strSELECT = strSELECT & "SELECT TOP 100 "
            Else
                strSELECT = strSELECT & "SELECT "
            End If

            '仕入先指定がある場合
            If txtBassui1_Cd.Text <> "" Then
                ' Exact equality on the supplier code, with single quotes doubled. A blank box
                ' adds nothing.
                strWhere = strWhere & " AND (CS.SIRSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            '事業所
            If IsNothing(cboJigyou.SelectedItem) = False AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' A blank CS.JIGYOU_CD passes for any chosen office.
                strWhere = strWhere & " AND (CS.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR CS.JIGYOU_CD = '')"
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' Every non-empty term adds an ANDed prefix match on CHOKUSO_CD.
                            strWhere = strWhere & " AND (CS.CHOKUSO_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            strWhere = strWhere & " AND (LOWER(CS.CHOKUSO_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' Either CHOKUSO_NM1 or CHOKUSO_NM2 may satisfy a term, and all terms
                            ' must be satisfied.
                            strWhere = strWhere & " AND ((LOWER(CS.CHOKUSO_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ) " _
                                                & "OR (LOWER(CS.CHOKUSO_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then

                Dim strKanaSQL As String
                strKanaSQL = ""
                ' Builds the ORed kana prefix group on CHOKUSO_KM.
                For ii = 0 To UBound(m_kensakuKana)
                    If ii = 0 Then
                        strKanaSQL = " (CS.CHOKUSO_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strKanaSQL = strKanaSQL & " OR (CS.CHOKUSO_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhere = strWhere & " AND (" & strKanaSQL & ") "
            End If

            '全体ＳＱＬの作成
            strSQL = strSELECT & gstrFK02_Sql & strWhere

            '並べ替え条件の追加
            If Me.cboSortKey.SelectedIndex = 1 Then
                ' Index 1 of cboSortKey selects the kana name and index 1 of cboSortType selects
                ' descending order. Every other index falls back to code order and ascending.
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY CS.CHOKUSO_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY CS.CHOKUSO_KM ASC"
                End If

            Else
                If Me.cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY CS.CHOKUSO_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY CS.CHOKUSO_CD ASC"
                End If
            End If

            ' The results go into m_ds, and a result of Inv is not reported.
            rtn = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")

            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                strMsg = "直送先マスタの読み込みに失敗しました。"
                Exit Try
            End If

        Catch ex As Exception
            Dim lcCurrentStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + lcCurrentStack.GetMethod().ReflectedType.ToString + vbCrLf + lcCurrentStack.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ShowOwnedMessage(strMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds only term and kana conditions. There is no office, parent-code or overseas filter, and
    ''' sorting always uses the code column.
    ''' </summary>
    Private Sub SearchUnsou(ByRef PI_Bassui As String())
        '-------------------------------------------------------------------------------
        '   運送会社の検索 
        '
        '   引 数:PI_Bassui      (I ) 検索文字列（ファンクションキーの検索と同じもの）
        '-------------------------------------------------------------------------------

        Dim rtn As Com01Def.Com01Err

        Dim strWhere As String = ""
        Dim strTmp As String
        Dim strSQL As String = ""
        Dim strSELECT As String = ""
        Dim strMsg As String = ""

        Try
            If gstrFK02_Top100 Then
                strSELECT = strSELECT & "SELECT TOP 100 "
            Else
                strSELECT = strSELECT & "SELECT "
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' Each non-empty term adds an ANDed prefix match on UNSOU_CD.
                            strWhere = strWhere & " AND (US.UNSOU_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' No LOWER is applied here. Case-insensitivity rests on the CI
                            ' collation alone, and KS still keeps kana types distinct.
                            strWhere = strWhere & " AND (US.UNSOU_KM LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    For Each strTmp In PI_Bassui
                        If strTmp <> "" Then
                            ' The name search checks the single UNSOU_NM column, not a pair of
                            ' name columns.
                            strWhere = strWhere & " AND (US.UNSOU_NM LIKE '" & m_TopWiidCard & Com06_ForSql(strTmp, False) & "%' COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
            End Select

            If m_kensakuKana.Length > 0 Then

                Dim strKanaSQL As String
                strKanaSQL = ""
                ' The first entry opens the OR group on UNSOU_KM, and each later entry adds " OR
                ' (…)".
                For ii = 0 To UBound(m_kensakuKana)
                    If ii = 0 Then
                        strKanaSQL = " (US.UNSOU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strKanaSQL = strKanaSQL & " OR (US.UNSOU_KM LIKE '" & m_kensakuKana(ii) & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next

                strWhere = strWhere & " AND (" & strKanaSQL & ") "
            End If

            '全体ＳＱＬの作成
            strSQL = strSELECT & gstrFK02_Sql & strWhere

            '並び替え（運送会社コード順）
            If Me.cboSortType.SelectedIndex = 1 Then
                ' cboSortKey is ignored here. Index 1 of cboSortType sorts codes descending, and
                ' any other index sorts them ascending.
                strSQL = strSQL & "ORDER BY US.UNSOU_CD DESC"
            Else
                strSQL = strSQL & "ORDER BY US.UNSOU_CD ASC"
            End If
            ' ORDER BY is joined directly after the conditions, so the preceding text must end in
            ' a space or a parenthesis.
            rtn = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")

            If rtn <> Com01Def.Com01Err.Ok And rtn <> Com01Def.Com01Err.Inv Then
                strMsg = "運送会社マスタの読み込みに失敗しました。"
                Exit Try
            End If

        Catch ex As Exception
            Dim lcCurrentStack As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + lcCurrentStack.GetMethod().ReflectedType.ToString + vbCrLf + lcCurrentStack.GetMethod().Name
        Finally
            ' At most one message is shown, covering either a bad return code or an exception.
            If strMsg <> "" Then
                ShowOwnedMessage(strMsg, C_MODULE_NAME)
            End If
        End Try
    End Sub

#End Region

End Class
