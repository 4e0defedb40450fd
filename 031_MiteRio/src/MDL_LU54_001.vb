Option Explicit On

Imports System.Text

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 伝票リレー一覧（LU54）のデータ取得
'**              基準伝票（受注・売上・発注・仕入）の明細を条件で読み（FncMakeKijunDenTbl → 表 TAISYO）、
'**              その明細につながる伝票の明細を種類ごとに読む（GetData_Jyu/Uri/Htu/Sir/Kyk/Syukko/Prd
'**              → 表 JYU/URI/HTU/SIR/KYK/SYUKKO/PRD。列は画面の RELAY 表と同じ名前）。
'**              伝票のつながり：売上・発注・出庫・生産の明細は元の受注明細（JDATA_NO/JMEI_SEQ）を、
'**              仕入明細と生産は元の発注明細（HDATA_NO/HMEI_SEQ）を、売上伝票は契約（KYK_DATA_NO）を持つ。
'**              基準の明細ごとに、その受注明細（ORD_*）と発注明細（PO_*）を求めて、つながる伝票を探す。
'*******************************************************************************
Module MDL_LU54_001

    '基準伝票の明細（TAISYO の列と、つながりを探すための受注明細・発注明細・契約のキー）
    Private Function MakeKijunSql(ByVal PI_Prm As List(Of Object)) As String
        ' The returned SQL has no ORDER BY, so GetRelay can wrap it as derived table K. PI_Prm is
        ' emptied first and @p0 is always the company code. Joins written into GetRelay's PI_From
        ' rely on that. Every branch outputs the same column names in the same order. Those are
        ' the columns TAISYO and K depend on.
        Dim sb As New StringBuilder
        Dim strDenNo As String
        PI_Prm.Clear()
        PI_Prm.Add(gstrKaiCd)                                   '@p0

        ' Any value other than Jyu, Uri or Htu takes the Case Else branch, which reads purchase
        ' (Sir) documents.
        Select Case m_Joken.Tyohyo
            Case TaisyoSyu.Jyu
                strDenNo = "H.JYU_NO"
                sb.AppendLine("SELECT H.DATA_NO, B.JMEI_SEQ AS MEI_SEQ, B.LINE_NO, ")
                sb.AppendLine(" H.JYU_NO AS DEN_NO, H.DEN_YMD, B.NOUKI_YMD, ISNULL(TK.TOKSK_RM, '') AS TOKSIR_RM, B.HIN_NM1, B.SUR, ")
                ' The remaining quantity is the order quantity minus all sales quantities booked
                ' against this order line. ISNULL turns "no sales yet" into 0. For example, an
                ' order of 10 with sales of 3 and 4 gives ZAN_SUR 3.
                sb.AppendLine(" B.SUR - ISNULL((SELECT SUM(U.SUR) FROM D12_URI_BD AS U WHERE U.KAISYA_CD = B.KAISYA_CD AND U.JDATA_NO = B.JDATA_NO AND U.JMEI_SEQ = B.JMEI_SEQ), 0) AS ZAN_SUR, ")
                ' A PO_DATA_NO of 0 means the base line has no purchase-order line. GetData_Htu,
                ' GetData_Sir and GetData_Prd test this value to fall back to the order line
                ' instead.
                sb.AppendLine(" B.JDATA_NO AS ORD_DATA_NO, B.JMEI_SEQ AS ORD_MEI_SEQ, 0 AS PO_DATA_NO, 0 AS PO_MEI_SEQ, 0 AS KYK_DATA_NO ")
                sb.AppendLine("FROM D06_JYU_HD AS H INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO ")
                sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD ")
            Case TaisyoSyu.Uri
                strDenNo = "H.DEN_NO"
                sb.AppendLine("SELECT H.DATA_NO, B.MEI_SEQ, B.LINE_NO, ")
                ' Sales lines carry no due date or remaining quantity, so constants fill those
                ' columns. DEN_NO is cast to varchar so that every branch returns DEN_NO as text.
                sb.AppendLine(" CAST(H.DEN_NO AS varchar) AS DEN_NO, H.DEN_YMD, '' AS NOUKI_YMD, ISNULL(TK.TOKSK_RM, '') AS TOKSIR_RM, B.HIN_NM1, B.SUR, 0 AS ZAN_SUR, ")
                sb.AppendLine(" B.JDATA_NO AS ORD_DATA_NO, B.JMEI_SEQ AS ORD_MEI_SEQ, 0 AS PO_DATA_NO, 0 AS PO_MEI_SEQ, H.KYK_DATA_NO ")
                sb.AppendLine("FROM D11_URI_HD AS H INNER JOIN D12_URI_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO ")
                sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD ")
            Case TaisyoSyu.Htu
                strDenNo = "H.HTU_NO"
                sb.AppendLine("SELECT H.DATA_NO, B.HMEI_SEQ AS MEI_SEQ, B.LINE_NO, ")
                sb.AppendLine(" H.HTU_NO AS DEN_NO, H.DEN_YMD, B.NOUKI_YMD, ISNULL(SK.SIRSK_RM, '') AS TOKSIR_RM, B.HIN_NM1, B.SUR, ")
                ' This works like the order case, except that purchase quantities booked against
                ' the PO line are subtracted from the PO quantity.
                sb.AppendLine(" B.SUR - ISNULL((SELECT SUM(S.SUR) FROM D32_SIR_BD AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.HDATA_NO = B.HDATA_NO AND S.HMEI_SEQ = B.HMEI_SEQ), 0) AS ZAN_SUR, ")
                sb.AppendLine(" B.JDATA_NO AS ORD_DATA_NO, B.JMEI_SEQ AS ORD_MEI_SEQ, B.HDATA_NO AS PO_DATA_NO, B.HMEI_SEQ AS PO_MEI_SEQ, 0 AS KYK_DATA_NO ")
                sb.AppendLine("FROM D21_HTU_HD AS H INNER JOIN D22_HTU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO ")
                sb.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = H.KAISYA_CD AND SK.SIRSK_CD = H.SIRSK_CD ")
            Case Else
                strDenNo = "H.DEN_NO"
                sb.AppendLine("SELECT H.DATA_NO, B.MEI_SEQ, B.LINE_NO, ")
                sb.AppendLine(" CAST(H.DEN_NO AS varchar) AS DEN_NO, H.DEN_YMD, '' AS NOUKI_YMD, ISNULL(SK.SIRSK_RM, '') AS TOKSIR_RM, B.HIN_NM1, B.SUR, 0 AS ZAN_SUR, ")
                ' The order keys come from the purchase line's PO line. If no PO line matches,
                ' they become 0. GetData_Uri and GetData_Syukko then skip that base line, because
                ' they require ORD_DATA_NO <> 0.
                sb.AppendLine(" ISNULL(P.JDATA_NO, 0) AS ORD_DATA_NO, ISNULL(P.JMEI_SEQ, 0) AS ORD_MEI_SEQ, B.HDATA_NO AS PO_DATA_NO, B.HMEI_SEQ AS PO_MEI_SEQ, 0 AS KYK_DATA_NO ")
                sb.AppendLine("FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO ")
                sb.AppendLine(" LEFT JOIN D22_HTU_BD AS P ON P.KAISYA_CD = B.KAISYA_CD AND P.HDATA_NO = B.HDATA_NO AND P.HMEI_SEQ = B.HMEI_SEQ ")
                sb.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = H.KAISYA_CD AND SK.SIRSK_CD = H.SIRSK_CD ")
        End Select

        ' The WHERE clause is shared by all branches. It only uses the aliases H and B, which
        ' every branch defines.
        sb.AppendLine("WHERE H.KAISYA_CD = @p0 ")
        With m_Joken
            '伝票No：受注・発注は右詰め9桁の文字、売上・仕入は数値で比べる
            Dim bolNum As Boolean = (.Tyohyo = TaisyoSyu.Uri OrElse .Tyohyo = TaisyoSyu.Sir)
            ' Parameter names follow the order in which they are added. With only DenNoFr and
            ' DenYmdFr filled, they become @p1 and @p2.
            If .DenNoFr.Trim <> "" Then sb.AppendLine(" AND " & strDenNo & " >= " & AddPrm(PI_Prm, If(bolNum, CObj(CLng(Val(.DenNoFr))), .DenNoFr)))
            If .DenNoTo.Trim <> "" Then sb.AppendLine(" AND " & strDenNo & " <= " & AddPrm(PI_Prm, If(bolNum, CObj(CLng(Val(.DenNoTo))), .DenNoTo)))
            If .DenYmdFr <> "" Then sb.AppendLine(" AND H.DEN_YMD >= " & AddPrm(PI_Prm, .DenYmdFr))
            If .DenYmdTo <> "" Then sb.AppendLine(" AND H.DEN_YMD <= " & AddPrm(PI_Prm, .DenYmdTo))
            ' Order and sales bases filter by customer, and PO and purchase bases filter by
            ' supplier. The other code field is ignored.
            If .Tyohyo = TaisyoSyu.Jyu OrElse .Tyohyo = TaisyoSyu.Uri Then
                If .TokskCd.Trim <> "" Then sb.AppendLine(" AND H.TOKSK_CD = " & AddPrm(PI_Prm, .TokskCd.Trim))
            Else
                If .SirskCd.Trim <> "" Then sb.AppendLine(" AND H.SIRSK_CD = " & AddPrm(PI_Prm, .SirskCd.Trim))
            End If
            If .HinCd.Trim <> "" Then sb.AppendLine(" AND B.HIN_CD = " & AddPrm(PI_Prm, .HinCd.Trim))
            If .DenJigyouCd.Trim <> "" Then sb.AppendLine(" AND H.JIGYOU_CD = " & AddPrm(PI_Prm, .DenJigyouCd.Trim))
        End With
        Return sb.ToString
    End Function

    Private Function AddPrm(ByVal PI_Prm As List(Of Object), ByVal PI_Value As Object) As String
        PI_Prm.Add(PI_Value)
        Return "@p" & (PI_Prm.Count - 1)
    End Function

    '基準伝票の明細を表 TAISYO に読む。Ret：0=あり , 15=該当なし , -255=エラー
    Public Function FncMakeKijunDenTbl(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim prm As New List(Of Object)
        ' The value -255 stays in place when an exception occurs or when the adapter returns any
        ' code other than Ok or Inv.
        FncMakeKijunDenTbl = -255
        PO_ErrMsg = ""
        Try
            ' ORDER BY is added here and not in MakeKijunSql, because SQL Server does not accept
            ' ORDER BY in a derived table without TOP. GetRelay uses that derived table.
            Dim sql As String = MakeKijunSql(prm) & "ORDER BY H.DEN_YMD, H.DATA_NO, B.LINE_NO "
            Select Case gcnnMain.ExecuteAdapter(sql, PO_ds, "TAISYO", prm.ToArray)
                Case Com01Def.Com01Err.Ok
                    FncMakeKijunDenTbl = 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "該当するデータがありません。"
                    FncMakeKijunDenTbl = Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "基準伝票の読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            ' Frame 0 is the current method, so the message names the module and the function
            ' where the error was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '基準の明細 K につながる伝票の明細を表 PI_TableNm に読む。Ret：行数 , -255=エラー
    Private Function GetRelay(ByVal PI_TableNm As String, ByVal PI_DenBnrCd As String, ByVal PI_Select As String,
                              ByVal PI_From As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The base query is rebuilt with its own parameter list from the same m_Joken. K therefore
        ' holds the same lines as TAISYO, and the Kijun_* columns link each relay row back to its
        ' base line. One base line can match several related lines, which produces several rows.
        Dim prm As New List(Of Object)
        Dim sb As New StringBuilder
        GetRelay = -255
        PO_ErrMsg = ""
        Try
            Dim strKijun As String = MakeKijunSql(prm)
            sb.AppendLine("SELECT K.DATA_NO AS Kijun_DATA_NO, K.DEN_NO AS Kijun_DEN_NO, K.MEI_SEQ AS Kijun_MEI_SEQ, K.LINE_NO AS Kijun_LINE_NO, ")
            ' PI_DenBnrCd is pasted into the SQL as a literal. It tags every row of the table with
            ' the document kind.
            sb.AppendLine(" '" & PI_DenBnrCd & "' AS DEN_BNR_CD, R.DATA_NO AS Relay_DATA_NO, " & PI_Select)
            sb.AppendLine("FROM (" & strKijun & ") AS K ")
            ' PI_From holds the joins on K. For purchases it also holds a WHERE clause.
            sb.AppendLine(PI_From)
            Select Case gcnnMain.ExecuteAdapter(sb.ToString, PO_ds, PI_TableNm, prm.ToArray)
                ' Inv (no rows) counts as success here. An empty relay table is normal and gives a
                ' result of 0.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' The Nothing check covers the case where the adapter created no table, such
                    ' as when no rows were found.
                    GetRelay = If(PO_ds.Tables(PI_TableNm) Is Nothing, 0, PO_ds.Tables(PI_TableNm).Rows.Count)
                Case Else
                    PO_ErrMsg = "つながる伝票の読み込みに失敗しました。（" & PI_TableNm & "）"
            End Select
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '明細の列（伝票No・行No・日付・得意先/仕入先略名・品名・単価・金額・数量）
    Private Function RelayCols(ByVal PI_DenNo As String, ByVal PI_Rm As String) As String
        ' The columns assume the caller's joins use R for the header and RB for the detail line.
        ' PI_Rm is the partner-name expression. Prd and Kyk build their own column lists because
        ' they have no detail table.
        Return PI_DenNo & " AS Relay_DEN_NO, RB.LINE_NO AS Relay_LINE_NO, R.DEN_YMD AS Relay_DEN_YMD, " & PI_Rm & " AS Relay_TOKSIR_RM, " &
               "RB.HIN_NM1 AS Relay_HIN_NM1, RB.TANKA AS Relay_TANKA, RB.KIN AS Relay_KIN, RB.SUR AS Relay_SUR "
    End Function

    '受注：基準の明細の受注明細
    Public Function GetData_Jyu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' RB.KAISYA_CD = @p0 reuses the company parameter set by MakeKijunSql. For an order base,
        ' this returns the base line itself.
        Return GetRelay("JYU", "4", RelayCols("R.JYU_NO", "ISNULL(TK.TOKSK_RM, '')"),
                        "INNER JOIN D07_JYU_BD AS RB ON RB.KAISYA_CD = @p0 AND RB.JDATA_NO = K.ORD_DATA_NO AND RB.JMEI_SEQ = K.ORD_MEI_SEQ " &
                        "INNER JOIN D06_JYU_HD AS R ON R.KAISYA_CD = RB.KAISYA_CD AND R.JDATA_NO = RB.JDATA_NO " &
                        "LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.TOKSK_CD ", PO_ds, PO_ErrMsg)
    End Function

    '売上：同じ受注明細から作られた売上明細
    Public Function GetData_Uri(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' ORD_DATA_NO <> 0 drops base lines without an order line. For a sales base, the result
        ' includes the base line itself plus every other sale from the same order line.
        Return GetRelay("URI", "5", RelayCols("CAST(R.DEN_NO AS varchar)", "ISNULL(TK.TOKSK_RM, '')"),
                        "INNER JOIN D12_URI_BD AS RB ON RB.KAISYA_CD = @p0 AND K.ORD_DATA_NO <> 0 AND RB.JDATA_NO = K.ORD_DATA_NO AND RB.JMEI_SEQ = K.ORD_MEI_SEQ " &
                        "INNER JOIN D11_URI_HD AS R ON R.KAISYA_CD = RB.KAISYA_CD AND R.DATA_NO = RB.DATA_NO " &
                        "LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.TOKSK_CD ", PO_ds, PO_ErrMsg)
    End Function

    '発注：基準の明細の発注明細、発注明細の無い基準では同じ受注明細から作られた発注明細
    Public Function GetData_Htu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' A base with a PO line matches only that PO line. A purchase base with PO_DATA_NO 500
        ' returns PO 500's line. An order base (PO 0, ORD 300) returns every PO line made from
        ' order 300's line.
        Return GetRelay("HTU", "0", RelayCols("R.HTU_NO", "ISNULL(SK.SIRSK_RM, '')"),
                        "INNER JOIN D22_HTU_BD AS RB ON RB.KAISYA_CD = @p0 AND " &
                        " ((K.PO_DATA_NO <> 0 AND RB.HDATA_NO = K.PO_DATA_NO AND RB.HMEI_SEQ = K.PO_MEI_SEQ) OR " &
                        "  (K.PO_DATA_NO = 0 AND K.ORD_DATA_NO <> 0 AND RB.JDATA_NO = K.ORD_DATA_NO AND RB.JMEI_SEQ = K.ORD_MEI_SEQ)) " &
                        "INNER JOIN D21_HTU_HD AS R ON R.KAISYA_CD = RB.KAISYA_CD AND R.HDATA_NO = RB.HDATA_NO " &
                        "LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = R.KAISYA_CD AND SK.SIRSK_CD = R.SIRSK_CD ", PO_ds, PO_ErrMsg)
    End Function

    '仕入：基準の発注明細から作られた仕入明細、発注明細の無い基準では同じ受注明細の発注からの仕入明細
    Public Function GetData_Sir(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The match is written in WHERE rather than in ON because the fallback needs P, the
        ' purchase line's own PO line, which is joined after RB. When P finds nothing, only the
        ' first alternative can match.
        Return GetRelay("SIR", "1", RelayCols("CAST(R.DEN_NO AS varchar)", "ISNULL(SK.SIRSK_RM, '')"),
                        "INNER JOIN D32_SIR_BD AS RB ON RB.KAISYA_CD = @p0 " &
                        "LEFT JOIN D22_HTU_BD AS P ON P.KAISYA_CD = RB.KAISYA_CD AND P.HDATA_NO = RB.HDATA_NO AND P.HMEI_SEQ = RB.HMEI_SEQ " &
                        "INNER JOIN D31_SIR_HD AS R ON R.KAISYA_CD = RB.KAISYA_CD AND R.DATA_NO = RB.DATA_NO " &
                        "LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = R.KAISYA_CD AND SK.SIRSK_CD = R.SIRSK_CD " &
                        "WHERE (K.PO_DATA_NO <> 0 AND RB.HDATA_NO = K.PO_DATA_NO AND RB.HMEI_SEQ = K.PO_MEI_SEQ) OR " &
                        " (K.PO_DATA_NO = 0 AND K.ORD_DATA_NO <> 0 AND P.JDATA_NO = K.ORD_DATA_NO AND P.JMEI_SEQ = K.ORD_MEI_SEQ) ", PO_ds, PO_ErrMsg)
    End Function

    '出庫：同じ受注明細の出庫明細
    Public Function GetData_Syukko(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Shipping documents have no partner-name column in these joins, so the name is empty.
        Return GetRelay("SYUKKO", "7", RelayCols("CAST(R.DEN_NO AS varchar)", "''"),
                        "INNER JOIN D42_NYUSYU_BD AS RB ON RB.KAISYA_CD = @p0 AND K.ORD_DATA_NO <> 0 AND RB.JDATA_NO = K.ORD_DATA_NO AND RB.JMEI_SEQ = K.ORD_MEI_SEQ " &
                        "INNER JOIN D41_NYUSYU_HD AS R ON R.KAISYA_CD = RB.KAISYA_CD AND R.DATA_NO = RB.DATA_NO ", PO_ds, PO_ErrMsg)
    End Function

    '生産：基準の発注明細の生産、発注明細の無い基準では同じ受注明細の生産（生産は明細の無い伝票）
    Public Function GetData_Prd(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Production is a header-only document, so the item, price, amount and quantity come from
        ' R, and the line number is 0.
        Return GetRelay("PRD", "A", "CAST(R.DEN_NO AS varchar) AS Relay_DEN_NO, 0 AS Relay_LINE_NO, R.DEN_YMD AS Relay_DEN_YMD, '' AS Relay_TOKSIR_RM, " &
                        "R.HIN_NM1 AS Relay_HIN_NM1, R.TANKA AS Relay_TANKA, R.KIN AS Relay_KIN, R.SUR AS Relay_SUR ",
                        "INNER JOIN D61_PRD_HD AS R ON R.KAISYA_CD = @p0 AND " &
                        " ((K.PO_DATA_NO <> 0 AND R.HDATA_NO = K.PO_DATA_NO AND R.HMEI_SEQ = K.PO_MEI_SEQ) OR " &
                        "  (K.PO_DATA_NO = 0 AND K.ORD_DATA_NO <> 0 AND R.JDATA_NO = K.ORD_DATA_NO AND R.JMEI_SEQ = K.ORD_MEI_SEQ)) ", PO_ds, PO_ErrMsg)
    End Function

    '契約：売上伝票の元の契約（ヘッダーだけ）
    Public Function GetData_Kyk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Only sales bases carry a nonzero KYK_DATA_NO, so this table gets rows only when the base
        ' is sales.
        Return GetRelay("KYK", "H", "CAST(R.KYK_NO AS varchar) AS Relay_DEN_NO, 0 AS Relay_LINE_NO, R.KYK_YMD AS Relay_DEN_YMD, ISNULL(TK.TOKSK_RM, '') AS Relay_TOKSIR_RM, " &
                        "'' AS Relay_HIN_NM1, 0 AS Relay_TANKA, 0 AS Relay_KIN, 0 AS Relay_SUR ",
                        "INNER JOIN D45_KYK_HD AS R ON R.KAISYA_CD = @p0 AND K.KYK_DATA_NO <> 0 AND R.DATA_NO = K.KYK_DATA_NO " &
                        "LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.TOKSK_CD ", PO_ds, PO_ErrMsg)
    End Function

End Module
