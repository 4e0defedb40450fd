' Builds and runs the SQL behind a warehouse stock count, reading the current conditions from
' m_Joken and the company and terminal codes from gstrKaiCd and gstrTanmatu. MakeSqlRead returns a
' product query with each item's cumulative quantity and tax-excluded amount up to the slip date.
' CalcSoukoAvgTnk turns those totals into an average unit price, and GetLastSirTnk looks up the
' latest purchase price instead. The work table WD15_TANA is rebuilt by FncMakeWk_All, extended
' row by row through FncUpdateWK, and read back summed per item by GetTanaWK, so FncMakeWk_All has
' to run first. Functions that report status return 0 on success and -255 otherwise, with a
' message in PO_ErrMsg.
Option Explicit On

Imports System.Text
Namespace MiteRio
Module MDL_D51_001

    ''' <summary>
    ''' Holds the selection conditions. The empty strings set by Initialize mean no filter for the
    ''' category and the product-code range, while DenYmd and SoukoCd are always written into the
    ''' queries.
    ''' </summary>
    Structure Joken
        Dim bLotFL As CheckedLotFl
        Dim DenYmd As String            '伝票日付
        Dim SoukoCd As String           '倉庫コード
        Dim HinCd_Fr As String          '開始商品コード
        Dim HinCd_To As String          '終了商品コード
        Dim HinBnrCd As String          '品分類１コード

        Public Sub Initialize()
            bLotFL = CheckedLotFl.CheckedNomal
            DenYmd = ""
            SoukoCd = ""
            HinCd_Fr = ""
            HinCd_To = ""
            HinBnrCd = ""
        End Sub
    End Structure
    Enum CheckedLotFl
        CheckedNomal = 0
        CheckedLot = 1
    End Enum
    Public m_JokenSql As StringBuilder = New StringBuilder

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. A'B becomes
    ''' A''B.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Returns the query text without running it. It lists products in M52_HIN with each one's
    ''' cumulative quantity RUIKEI_SUR and tax-excluded amount RUIKEI_ZEIOFF in the chosen
    ''' warehouse; products with no movement rows still appear through the LEFT JOIN, and ISNULL
    ''' turns their totals into 0.
    ''' </summary>
    Function MakeSqlRead() As String
        Dim sb As StringBuilder = New StringBuilder

        sb.Length = 0
        sb.Length = 0
        sb.AppendLine("　SELECT ")
        sb.AppendLine("　M52.HIN_CD, ")
        sb.AppendLine("　M52.HIN_NM, ")
        sb.AppendLine("　M52.HIN_NM2, ")
        sb.AppendLine("　M52.HIN_SYU_CD_NSK, ")
        sb.AppendLine("　M52.TANA_HOU, ")
        sb.AppendLine("　M52.TANI_JUR, ")
        sb.AppendLine("　M52.HIRI_SUR, ")
        sb.AppendLine("　M52.HGEN_TNK_NUKI, ")
        sb.AppendLine("　M52.HGEN_CASE_TNK_NUKI, ")
        sb.AppendLine("　M52.TANKA_FL, ")
        sb.AppendLine("　M52.KNG_HSU_FL, ")
        sb.AppendLine("　M52.TANI_NM, ")
        sb.AppendLine("　M52.GENKA_HOU, ")
        sb.AppendLine("　ISNULL(Z.SUR,0) AS RUIKEI_SUR, ")
        sb.AppendLine("　ISNULL(Z.ZEIOFF,0) AS RUIKEI_ZEIOFF ")
        sb.AppendLine("　FROM M52_HIN AS M52 ")
        sb.AppendLine("　LEFT JOIN ")
        sb.AppendLine("　( ")
        sb.AppendLine("　SELECT  ")
        sb.AppendLine("　R.KAISYA_CD, ")
        sb.AppendLine("　R.HIN_CD, ")
        sb.AppendLine("　SUM(R.SUR) AS SUR, ")
        sb.AppendLine("　SUM(R.JUR) AS JUR, ")
        sb.AppendLine("　SUM(R.ZEIOFF) AS ZEIOFF ")
        sb.AppendLine("　FROM  ")
        sb.AppendLine("　( ")
        ' The first branch takes the rows whose DEN_BNR_CD is empty and DATA_NO is 0, with no date
        ' limit. The second adds the movements in the date range, already summed per item.
        sb.AppendLine("　SELECT  ")
        sb.AppendLine("　KAISYA_CD, ")
        sb.AppendLine("　HIN_CD, ")
        sb.AppendLine("　SUR, ")
        sb.AppendLine("　JUR, ")
        sb.AppendLine("　ZEIOFF ")
        sb.AppendLine("　FROM R31_SOUKO_HIN ")
        sb.AppendLine("　WHERE  ")
        sb.AppendLine("　SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND  ")
        sb.AppendLine("　DEN_BNR_CD ='' AND DATA_NO  =0 AND  ")
        sb.AppendLine("　KAISYA_CD ='" & gstrKaiCd & "' ")
        sb.AppendLine("　UNION ALL ")
        sb.AppendLine("　SELECT  ")
        sb.AppendLine("　KAISYA_CD, ")
        sb.AppendLine("　HIN_CD, ")
        sb.AppendLine("　SUM(SUR) AS SUR, ")
        sb.AppendLine("　SUM(JUR) AS JUR, ")
        sb.AppendLine("　SUM(ZEIOFF) AS ZEIOFF ")
        sb.AppendLine("　FROM R31_SOUKO_HIN ")
        sb.AppendLine("　WHERE  ")
        sb.AppendLine("　SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND  ")

        ' The date column compared depends on gunyZAIKO_KJN: INOUT_YMD for HaitYmd, DEN_YMD
        ' otherwise. The start date gunyZAIKO_KAISI_YMD is excluded and DenYmd is included.
        If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            sb.AppendLine("　INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND  ")
            sb.AppendLine("　INOUT_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND  ")
        Else
            sb.AppendLine("　DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND  ")
            sb.AppendLine("　DEN_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND  ")
        End If

        sb.AppendLine("　KAISYA_CD ='" & gstrKaiCd & "' ")
        sb.AppendLine("　GROUP BY  ")
        sb.AppendLine("　KAISYA_CD, ")
        sb.AppendLine("　HIN_CD ")
        sb.AppendLine("　) AS R ")
        ' The outer grouping merges the two branches, so an item with both kinds of row gets one
        ' total; e.g. 10 from the first and 5 from the second give SUR 15.
        sb.AppendLine("　GROUP BY  ")
        sb.AppendLine("　R.KAISYA_CD, ")
        sb.AppendLine("　R.HIN_CD ")
        sb.AppendLine("　) AS Z ON ")
        sb.AppendLine("　Z.HIN_CD = M52.HIN_CD AND  ")
        sb.AppendLine("　Z.KAISYA_CD = M52.KAISYA_CD ")
        sb.AppendLine("　WHERE  ")

        ' Each optional filter ends in AND, so the fixed conditions below always close the WHERE
        ' clause. An empty value leaves its filter out.
        If m_Joken.HinBnrCd <> "" Then
            sb.AppendLine("  M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.HinBnrCd) & "' AND ")
        End If

        If m_Joken.HinCd_Fr <> "" Then
            sb.AppendLine("  M52.HIN_CD >= '" & SqlStr(m_Joken.HinCd_Fr) & "' AND ")
        End If
        If m_Joken.HinCd_To <> "" Then
            sb.AppendLine("  M52.HIN_CD <= '" & SqlStr(m_Joken.HinCd_To) & "' AND ")
        End If

        ' CheckedNomal + 1 evaluates to 1, so both ZAIKO_YOUHI and SIYO_KBN must equal 1.
        sb.AppendLine("　M52.ZAIKO_YOUHI = " & CheckedLotFl.CheckedNomal + 1 & " AND  ")
        sb.AppendLine("　M52.SIYO_KBN = " & CheckedLotFl.CheckedNomal + 1 & " AND  ")
        sb.AppendLine("　M52.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Finds the most recent purchase unit price for one product and returns it through
    ''' PO_LastSirTnk, adding tax when the tax flag asks for it. It returns 0 on success, including
    ''' when the read reports Inv and the price stays 0.
    ''' </summary>
    Function GetLastSirTnk _
        (ByVal PI_HinCd As String, _
         ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
         ByVal PI_Zeirit As Integer, _
         ByVal PI_TankaFl As FKDef.genmTankaFl, _
         ByVal PI_GenkaKjnYmd As String, _
         ByRef PO_LastSirTnk As Decimal, _
         ByRef PO_ErrMsg As String _
    ) As Integer

        ' The result stays -255 unless every step succeeds.
        Dim RtnInt As Integer = -255
        Dim statusApdt As Com01Def.Com01Err
        Dim sql As New StringBuilder
        Dim dsRead As DataSet = Nothing

        Try
            ' Outputs are cleared first so a failed call never leaves values from an earlier one.
            PO_LastSirTnk = 0
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("SELECT TOP 1 ")
            sql.AppendLine(" SB.TANKA_ZEIOFF ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D31_SIR_HD AS SH ")
            sql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sql.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sql.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sql.AppendLine("  (SB.KAISYA_CD = DN.KAISYA_CD AND ")
            sql.AppendLine("   SB.DENKU_CD = DN.DENKU_CD) ")
            sql.AppendLine(" INNER JOIN M42_SIRSK AS SR ON ")
            sql.AppendLine("  (SH.KAISYA_CD = SR.KAISYA_CD AND ")
            sql.AppendLine("   SH.SIRSK_CD = SR.SIRSK_CD) ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" SB.HIN_CD = '" & SqlStr(Trim(PI_HinCd)) & "' AND ")

            ' Only purchase lines with the same unit flag count, and only if their slip category
            ' has a non-zero TANKA_UPD_FL.
            sql.AppendLine(" SB.TANKA_FL = " & PI_TankaFl & " AND ")
            sql.AppendLine(" DN.TANKA_UPD_FL <> " & 0 & " AND ")

            ' A blank base date means no date limit. Otherwise the date is converted by
            ' COM06_99toDD, and purchases on that date still count.
            If Trim(PI_GenkaKjnYmd) <> "" Then
                sql.AppendLine(" SH.DEN_YMD <= '" & COM06_99toDD(PI_GenkaKjnYmd) & "' AND ")
            End If

            sql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Sorts newest date first, then highest data number, line and sequence, so TOP 1 picks
            ' the last-entered line among several on the same day.
            sql.AppendLine("ORDER BY ")
            sql.AppendLine(" SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC ")

            dsRead = New DataSet
            statusApdt = gcnnMain.ExecuteAdapter(sql.ToString, dsRead, "")
            If statusApdt <> 0 Then
                ' Inv is treated as success with a price of 0, not as an error.
                If statusApdt = Com01Def.Com01Err.Inv Then
                    RtnInt = 0
                    Exit Try
                Else
                    PO_ErrMsg = "最終仕入単価の取得に失敗しました。" & vbCrLf &
                                "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）"
                    Exit Try
                End If
            End If

            Dim wkTnk As Decimal
            wkTnk = CType(dsRead.Tables(0).Rows(0)("TANKA_ZEIOFF"), Decimal)

            '外税の場合
            If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                ' e.g. a price of 1000 with PI_Zeirit 10 becomes 1000 * 1.1 = 1100; no rounding is
                ' applied here.
                wkTnk = wkTnk * (1 + PI_Zeirit / 100)
            End If

            PO_LastSirTnk = wkTnk
            RtnInt = 0

        Catch ex As Exception
            ' The message gets the exception text followed by the type and name of the method
            ' taken from the current stack frame.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they never reach the caller; RtnInt is unaffected.
            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception
                '失敗は無視
            End Try
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Derives a warehouse average unit price from a cumulative quantity and tax-excluded amount.
    ''' It returns 0 on success, or -255 with PO_ErrMsg if an exception occurs.
    ''' </summary>
    Function CalcSoukoAvgTnk _
        (ByVal PI_TankaFl As FKDef.genmTankaFl, _
         ByVal PI_IriSur As Decimal, _
         ByVal PI_RuikeiSur As Decimal, _
         ByVal PI_RuikeiZeioff As Decimal, _
         ByRef PO_SoukoAvgTnk As Decimal, _
         ByRef PO_ErrMsg As String _
         ) As Integer

        Dim RtnInt As Integer = -255

        Try
            PO_SoukoAvgTnk = 0
            PO_ErrMsg = ""

            Dim wkSoukoAvgTnk As Decimal
            ' The Select has only Case Else, so every unit flag takes the same path and differs
            ' only at the case check below.
            Select Case PI_TankaFl
                Case Else
                    ' A zero quantity gives 0 rather than a division error.
                    If PI_RuikeiSur = 0 Then
                        wkSoukoAvgTnk = 0
                    Else
                        wkSoukoAvgTnk = PI_RuikeiZeioff / PI_RuikeiSur
                    End If
                    ' Rounds to gKetaTANKA_SYOSU_CALC decimals in the UpDown mode before any case
                    ' conversion. For example, 12000 / 40 = 300, and for a case price with 12 per
                    ' case the result becomes 3600.
                    wkSoukoAvgTnk = COM07_RoundDecimal _
                        (wkSoukoAvgTnk, gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
                    '入目が必要な条件
                    If PI_TankaFl = FKDef.genmTankaFl.parCase Then wkSoukoAvgTnk = wkSoukoAvgTnk * PI_IriSur
            End Select

            PO_SoukoAvgTnk = wkSoukoAvgTnk
            RtnInt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnInt
    End Function
    ''' <summary>
    ''' Rebuilds this terminal's rows in WD15_TANA. It first deletes them, then inserts one DATA_FL
    ''' 0 row per item in the warehouse that has stock data. If the delete fails, nothing is
    ''' inserted.
    ''' </summary>
    Function FncMakeWk_All(ByRef PO_ErrMsg As String) As Integer
        Dim sb As New StringBuilder
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            '前処理として、ワークテーブルを削除
            sb.Length = 0
            ' The delete is limited to the company and terminal, so other terminals' work rows
            ' stay in place.
            sb.AppendLine("DELETE FROM WD15_TANA WHERE KAISYA_CD = '" & gstrKaiCd & "' AND TANID = '" & gstrTanmatu & "' ")
            If gcnnMain.RunSql(sb.ToString, 0) <> 0 Then
                PO_ErrMsg = "棚卸ワークの削除に失敗しました"
                Exit Try
            End If

            sb.Length = 0
            sb.AppendLine(" INSERT INTO WD15_TANA( ")
            sb.AppendLine("  TANID, ")
            sb.AppendLine("  DATA_FL, ")
            sb.AppendLine("  KAISYA_CD, ")
            sb.AppendLine("  SOUKO_CD, ")
            sb.AppendLine("  HIN_CD) ")
            ' DISTINCT collapses an item found in both branches into one row, since only the key
            ' columns are inserted.
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine("A.TANID,DATA_FL,KAISYA_CD,SOUKO_CD,HIN_CD ")
            sb.AppendLine("FROM( ")
            sb.AppendLine("SELECT ")
            sb.AppendLine(" '" & gstrTanmatu & "' AS TANID, ")
            sb.AppendLine("  0 AS DATA_FL, ")
            sb.AppendLine("S1.KAISYA_CD,")
            sb.AppendLine("S1.SOUKO_CD,")
            sb.AppendLine("S1.HIN_CD,")
            sb.AppendLine("S1.SUR,")
            sb.AppendLine("S1.ZEIOFF")

            sb.AppendLine("FROM (")
            sb.AppendLine("SELECT  ")
            sb.AppendLine("R31.KAISYA_CD, ")
            sb.AppendLine("R31.SOUKO_CD, ")
            sb.AppendLine("R31.HIN_CD, ")
            sb.AppendLine("R31.SUR, ")
            sb.AppendLine("R31.ZEIOFF ")
            sb.AppendLine("FROM  ")
            sb.AppendLine("R31_SOUKO_HIN  AS R31 ")
            sb.AppendLine("WHERE  ")
            ' Balance rows are taken only when SUR is non-zero, and with no date limit.
            sb.AppendLine("R31.DEN_BNR_CD ='' AND DATA_NO =0 AND  ")
            sb.AppendLine("R31.SOUKO_CD ='" & SqlStr(m_Joken.SoukoCd) & "' AND")
            sb.AppendLine("R31.SUR <>0 AND  ")
            sb.AppendLine("R31.KAISYA_CD='" & gstrKaiCd & "' ")
            sb.AppendLine("UNION ALL ")
            sb.AppendLine("SELECT ")
            sb.AppendLine("R31.KAISYA_CD,")
            sb.AppendLine("R31.SOUKO_CD,")
            sb.AppendLine("R31.HIN_CD,")
            sb.AppendLine("SUM(R31.SUR) AS SUR,")
            sb.AppendLine("SUM(R31.ZEIOFF) AS ZEIOFF")
            sb.AppendLine("FROM R31_SOUKO_HIN AS R31")

            sb.AppendLine("WHERE ")

            ' Chooses the date column the same way as MakeSqlRead.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                sb.AppendLine(" R31.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND")
                sb.AppendLine(" R31.INOUT_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND")
            Else
                sb.AppendLine(" R31.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND")
                sb.AppendLine(" R31.DEN_YMD <= '" & SqlStr(m_Joken.DenYmd) & "' AND")
            End If

            sb.AppendLine("R31.SOUKO_CD ='" & SqlStr(m_Joken.SoukoCd) & "' AND")
            sb.AppendLine("R31.KAISYA_CD = '" & gstrKaiCd & "'")
            sb.AppendLine("GROUP BY ")
            sb.AppendLine("R31.KAISYA_CD,")
            sb.AppendLine("R31.SOUKO_CD,")
            sb.AppendLine("R31.HIN_CD")
            sb.AppendLine(") AS S1")
            sb.AppendLine("WHERE ")
            ' Drops a branch row only when its quantity and amount are both 0; e.g. a period total
            ' with SUR 0 but ZEIOFF 500 is kept.
            sb.AppendLine("NOT(S1.SUR = 0 AND S1.ZEIOFF = 0 )")
            sb.AppendLine(") AS A ")

            If gcnnMain.RunSql(sb.ToString, 0) <> 0 Then
                PO_ErrMsg = "棚卸ワーク追加に失敗しました"
                Exit Try
            End If

            RtnInt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Adds one DATA_FL 1 row for a product with the given CALC_FL, quantity and tax-excluded
    ''' amount. It inserts rather than changes, so repeated calls for one product add up when
    ''' GetTanaWK sums them.
    ''' </summary>
    Function FncUpdateWK _
    (ByVal PI_CalcFl As String, _
     ByVal PI_HinCd As String, _
     ByVal PI_Sur As Decimal, _
     ByVal PI_Zeioff As Decimal, _
     ByRef PO_ErrMsg As String _
    ) As Integer

        Dim sb As New StringBuilder
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine(" INSERT INTO WD15_TANA( ")
            sb.AppendLine("  TANID, ")
            sb.AppendLine("  DATA_FL, ")
            sb.AppendLine("  CALC_FL, ")
            sb.AppendLine("  KAISYA_CD, ")
            sb.AppendLine("  SOUKO_CD, ")
            sb.AppendLine("  HIN_CD, ")
            sb.AppendLine("  TANA_SUR, ")
            sb.AppendLine("  TANA_ZEIOFF ")
            sb.AppendLine("  ) VALUES ( ")
            sb.AppendLine("  '" & gstrTanmatu & "', ")
            sb.AppendLine("  1, ")
            sb.AppendLine("  '" & SqlStr(PI_CalcFl) & "', ")
            sb.AppendLine("  '" & gstrKaiCd & "', ")
            sb.AppendLine("  '" & SqlStr(m_Joken.SoukoCd) & "', ")
            sb.AppendLine("  '" & SqlStr(PI_HinCd) & "', ")
            sb.AppendLine("  " & PI_Sur & ", ")
            sb.AppendLine("  " & PI_Zeioff & ") ")

            If gcnnMain.RunSql(sb.ToString, 0) <> 0 Then
                PO_ErrMsg = "棚卸ワークの更新に失敗しました"
                Exit Try
            End If

            RtnInt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return RtnInt
    End Function
    ''' <summary>
    ''' Reads this terminal's WD15_TANA rows summed per product, one row per HIN_CD in code order
    ''' with the largest CALC_FL, and hands the DataSet back through PO_ds. On Inv it returns 0 and
    ''' leaves PO_ds as passed in.
    ''' </summary>
    Function GetTanaWK _
           (ByRef PO_ds As DataSet, _
            ByRef PO_ErrMsg As String _
           ) As Integer

        Dim RtnInt As Integer = -255
        Dim statusApdt As Com01Def.Com01Err
        Dim sql As New StringBuilder
        Dim dsRead As DataSet = Nothing

        Try
            PO_ErrMsg = ""


            sql.Length = 0
            sql.AppendLine(" SELECT ")
            sql.AppendLine(" HIN_CD, ")
            ' Rows from FncMakeWk_All and FncUpdateWK for one product merge here, so an item with
            ' only its DATA_FL 0 row still appears.
            sql.AppendLine(" MAX(CALC_FL) AS CALC_FL, ")
            sql.AppendLine(" SUM(TANA_SUR) AS SUR, ")
            sql.AppendLine(" SUM(TANA_ZEIOFF) AS ZEIOFF ")
            sql.AppendLine(" FROM WD15_TANA ")
            sql.AppendLine(" WHERE  ")
            sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND  ")
            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine(" GROUP BY  ")
            sql.AppendLine(" HIN_CD ")

            sql.AppendLine(" ORDER BY HIN_CD ")

            dsRead = New DataSet
            statusApdt = gcnnMain.ExecuteAdapter(sql.ToString, dsRead, "")
            If statusApdt <> 0 Then
                If statusApdt = Com01Def.Com01Err.Inv Then
                    RtnInt = 0
                    Exit Try
                Else
                    PO_ErrMsg = "ワークデータの読み込みに失敗しました"
                    Exit Try
                End If
            End If

            PO_ds = dsRead
            RtnInt = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                    dsRead = Nothing
                End If
            Catch ex As Exception
                '失敗は無視
            End Try
        End Try

        Return RtnInt
    End Function
End Module
End Namespace
