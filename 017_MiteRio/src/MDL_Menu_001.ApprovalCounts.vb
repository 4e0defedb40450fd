Option Explicit On

'*******************************************************************************
'** 機能       : 承認待ち伝票の通知（メインメニューの textKousin が使う）
'**              伝票の種類ごとに、ログイン担当者が承認者（担当者マスタの承認レベル1・2の
'**              承認者・代理承認者）になっている担当者の伝票のうち、承認の途中にあるもの
'**              （APPROVAL_FL が 保存(0) でも 承認完了(4) でもない。担当者登録の承認設定と
'**              同じ判定）を数える。
'**              呼出し側が引数なしで実行するので、値は SQL の文字列に埋め込む。
'*******************************************************************************
Partial Module MDL_Menu_001

    ''' <summary>見積の承認者判定SQL（ログイン担当者が承認者なら行を返す）</summary>
    Public Function MakeSql_MIT_Tanto() As String
        ' The prefix picks which four approver columns of M29_TANTO are matched, so "MIT_"
        ' compares MIT_FIRST_APPROVER_MAIN, MIT_FIRST_APPROVER_SUB, MIT_END_APPROVER_MAIN and
        ' MIT_END_APPROVER_SUB with the login person.
        Return MakeSql_Tanto("MIT_")
    End Function
    Public Function MakeSql_JYU_Tanto() As String
        Return MakeSql_Tanto("JYU_")
    End Function
    Public Function MakeSql_URI_Tanto() As String
        Return MakeSql_Tanto("URI_")
    End Function
    Public Function MakeSql_HTU_Tanto() As String
        Return MakeSql_Tanto("HTU_")
    End Function
    Public Function MakeSql_SIR_Tanto() As String
        Return MakeSql_Tanto("SIR_")
    End Function

    ''' <summary>見積の承認待ち件数を PO_Kensuu に返し、その件数のSQLを返す</summary>
    Public Function CountSql_MIT_Tanto(ByRef PO_Kensuu As Integer) As String
        ' The prefix and the header table must belong to the same slip kind: the prefix chooses
        ' whose slips count and the table chooses which slips are counted.
        Return CountSql_Tanto("MIT_", "D01_MIT_HD", PO_Kensuu)
    End Function
    Public Function CountSql_JYU_Tanto(ByRef PO_Kensuu As Integer) As String
        Return CountSql_Tanto("JYU_", "D06_JYU_HD", PO_Kensuu)
    End Function
    Public Function CountSql_URI_Tanto(ByRef PO_Kensuu As Integer) As String
        Return CountSql_Tanto("URI_", "D11_URI_HD", PO_Kensuu)
    End Function
    Public Function CountSql_HTU_Tanto(ByRef PO_Kensuu As Integer) As String
        Return CountSql_Tanto("HTU_", "D21_HTU_HD", PO_Kensuu)
    End Function
    Public Function CountSql_SIR_Tanto(ByRef PO_Kensuu As Integer) As String
        Return CountSql_Tanto("SIR_", "D31_SIR_HD", PO_Kensuu)
    End Function

    ' 担当者マスタ（PI_Prefix の承認設定）でログイン担当者を承認者にしている担当者
    Private Function MakeSql_Tanto(ByVal PI_Prefix As String) As String
        ' The trimmed login person is placed as a literal on the left of IN, so one TAN_CD row
        ' comes back for each person who names the login person in any of the four approver
        ' columns.
        Return "SELECT TAN_CD FROM M29_TANTO " &
               "WHERE KAISYA_CD = '" & Com06_ForSql(FK01.gstrKaiCd, False) & "' AND " &
               " '" & Com06_ForSql(Trim(FK01.gstrInpMan), False) & "' IN (" &
               PI_Prefix & "FIRST_APPROVER_MAIN, " & PI_Prefix & "FIRST_APPROVER_SUB, " &
               PI_Prefix & "END_APPROVER_MAIN, " & PI_Prefix & "END_APPROVER_SUB)"
    End Function

    ' その担当者の伝票（PI_HdTable）のうち承認の途中にあるものの件数。読めない時は 0 件
    Private Function CountSql_Tanto(ByVal PI_Prefix As String, ByVal PI_HdTable As String, ByRef PO_Kensuu As Integer) As String
        ' The person query is nested as a subquery, so a slip counts when its TAN_CD is one of
        ' those persons; a slip with APPROVAL_FL 0 (Save) or 4 (EndApprove) is left out, any other
        ' flag value counts.
        Dim strSql As String = "SELECT COUNT(*) AS CNT FROM " & PI_HdTable & " AS HD " &
               "WHERE HD.KAISYA_CD = '" & Com06_ForSql(FK01.gstrKaiCd, False) & "' AND " &
               " HD.APPROVAL_FL <> " & CStr(CInt(genmApprovalFl.Save)) & " AND " &
               " HD.APPROVAL_FL <> " & CStr(CInt(genmApprovalFl.EndApprove)) & " AND " &
               " HD.TAN_CD IN (" & MakeSql_Tanto(PI_Prefix) & ")"
        Dim ds As New DataSet
        ' Reset before the query, so a failed read reports 0 instead of a value the caller passed
        ' in.
        PO_Kensuu = 0
        If FK01.gcnnMain.ExecuteAdapter(strSql, ds, "") = Com01Def.Com01Err.Ok Then
            ' COUNT(*) returns exactly one row, so Rows(0) exists whenever the query succeeds.
            PO_Kensuu = CInt(ds.Tables(0).Rows(0)("CNT"))
        End If
        ds.Dispose()
        ' The count is already in PO_Kensuu; the SQL is returned so the caller can run the same
        ' statement itself.
        Return strSql
    End Function

End Module
