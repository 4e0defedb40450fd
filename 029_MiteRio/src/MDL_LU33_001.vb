' Builds and runs the SQL for a balance and clearing report on two sides: the supplier side
' (R21_SIRSHA with M42_SIRSK and M64_SIHSK_ZAN) and the customer side (R11_URINYUKN or
' R14_URINYUKNMAE with M32_TOKSK and M63_SEQSK_ZAN). Each GetData_* and Get*Zandaka function
' builds one statement in a StringBuilder from the conditions in m_Joken and the company code
' gstrKaiCd, then fills the caller's DataSet through gcnnMain.ExecuteAdapter. Each returns 0 on
' success, or -255 with a message in PO_ErrMsg. The balance functions add per-code running sums
' from the SubMakeSql_* builders as LEFT JOIN subqueries: one pass up to the day before KikanFr
' and one up to KikanTo, giving opening and closing balances. m_Joken must be filled before any of
' these run, because every builder reads it directly.
Option Strict On
Option Explicit On

Imports VBReport.VBReport10
Imports System.Text
Imports GrapeCity.Win.Editors
Imports System.Drawing.Printing

Module MDL_LU33_001

    Public m_JokenSql As New StringBuilder()

    Public m_intMonthSur As Integer

    ''' <summary>
    ''' Report conditions read by every query builder below through m_Joken. An empty string in any
    ''' code or category field means that filter is left out of the SQL entirely, not matched
    ''' against an empty value. KikanFr and KikanTo are always used, so they must hold values
    ''' comparable with DEN_YMD as strings.
    ''' </summary>
    Public Structure Joken
        Public Tyohyo As TyohyoSyu
        Public KikanFr As String
        Public KikanTo As String
        Public CdFr As String
        Public CdTo As String
        Public TanCd As String
        Public TikuCd As String
        Public Kbn1 As String
        Public Kbn2 As String
        Public Kbn3 As String
        Public Kbn4 As String
        Public Kbn5 As String
        Public JigyouCd As String
        Public ZeiSyutuHou As FKDef.genmZeiSansyutu
        Public Jogai_Hassei0 As Boolean
        Public Jogai_StartZan0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        Public Jisya As JisyaSyuturyoku
        Public KaiPage As Boolean

        ''' <summary>
        ''' Restores the default conditions. Joken is a Structure, so this resets only the instance
        ''' it is called on; calling it on a copy taken out of m_Joken leaves m_Joken unchanged.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.SeqKake
            KikanFr = ""
            KikanTo = ""
            CdFr = ""
            CdTo = ""
            TanCd = ""
            TikuCd = ""
            Kbn1 = ""
            Kbn2 = ""
            Kbn3 = ""
            Kbn4 = ""
            Kbn5 = ""
            ' The business-unit filter starts as the login business unit only when
            ' gunyKNSK_INIT_JIGYOU selects LoginJigyou; otherwise it starts empty, which adds no
            ' JIGYOU_CD clause to any query.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            ' Default tax method comes from the global gunyZEI_SANSYUTU, so each query's choice
            ' between the ZEI and IKKATUZEI columns starts from the system setting.
            ZeiSyutuHou = gunyZEI_SANSYUTU
            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            ' Default Nomi means a fresh condition set limits every query to rows whose SYUBETU
            ' column equals '1' until the caller changes it.
            Jisya = JisyaSyuturyoku.Nomi
            KaiPage = False
        End Sub
    End Structure

    ''' <summary>
    ''' Drives the SYUBETU filter in every query: Ari adds no clause, Nasi excludes SYUBETU '1', and
    ''' Nomi keeps only SYUBETU '1'.
    ''' </summary>
    Public Enum JisyaSyuturyoku As Integer
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    ''' <summary>
    ''' Picks the report kind. SeqKake and SeqMae select the customer-side tables and columns.
    ''' ShaKake and ShaMiha are tested in the supplier-side functions, where any value other than
    ''' ShaKake takes the MIHA columns.
    ''' </summary>
    Public Enum TyohyoSyu As Integer
        SeqKake = 0
        ShaKake = 1
        SeqMae = 2
        ShaMiha = 3
    End Enum

#Region "仕入"

    ''要件チェック後処理(仕入データ)
    Public Function GetData_SirKeshi(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim s_Sql As New StringBuilder
        ' The return value starts at -255 and is set to 0 only after the query fills PO_ds. An
        ' early Exit Function on a failed read, or any exception, therefore leaves -255 for the
        ' caller to test.
        GetData_SirKeshi = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""

            With (m_Joken)

                '■ＳＱＬ文  消込データ  'R21_DEN_BNR_CD 1..仕入データ（掛け）
                '                        '               3..仕入データ（未払）
                '                        'C06_DENKU_KIHON掛けフラグ 0..掛けなし
                '                        '                    未払フラグ 0..未払なし
                s_Sql.Length = 0

                ' The statement nests three levels. S lists one row per slip line with its amount;
                ' S2 totals those per DATA_NO together with that slip's cleared total; the outer
                ' level totals S2 per code (CD), name (RM) and month (DEN_YM).
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" S2.SIHSK_CD AS CD,")
                s_Sql.AppendLine(" S2.SIRSK_RM AS RM,")
                s_Sql.AppendLine(" S2.DEN_YM,")
                s_Sql.AppendLine(" SUM(S2.URISIR_GOKEI) AS URISIR_GOKEI,")
                s_Sql.AppendLine(" ISNULL(SUM(S2.KESI_KIN),0) AS KESI_KIN,")
                ' The uncleared amount is taken per code and month as total minus cleared. For
                ' example, URISIR_GOKEI 3000 and KESI_KIN 2500 give MIKESHI_KIN 500. A month with
                ' no cleared rows has a NULL sum, which ISNULL turns into 0, so MIKESHI_KIN equals
                ' the full total.
                s_Sql.AppendLine(" SUM(S2.URISIR_GOKEI) - ISNULL(SUM(S2.KESI_KIN),0) AS MIKESHI_KIN")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" S.SIHSK_CD,")
                s_Sql.AppendLine(" S.SIRSK_CD,")
                s_Sql.AppendLine(" S.SIRSK_RM,")
                s_Sql.AppendLine(" S.DEN_YM,")
                s_Sql.AppendLine(" SUM(S.URISIR_GOKEI) AS URISIR_GOKEI,")
                s_Sql.AppendLine(" KESI.KESI_KIN AS KESI_KIN")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" R21.SIHSK_CD,")
                s_Sql.AppendLine(" R21.SIRSK_CD,")
                s_Sql.AppendLine(" R21.DATA_NO,")
                ' Keeps the first six characters of DEN_YMD, so every slip sharing that prefix
                ' falls into one DEN_YM group in the outer levels.
                s_Sql.AppendLine(" LEFT(R21.DEN_YMD,6) AS DEN_YM,")
                ' With Gyou the per-line tax column is added; otherwise the IKKATUZEI column is
                ' used. Inside each branch, ShaKake reads the KAIK pair and every other Tyohyo
                ' reads the MIHA pair.
                If .ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                        s_Sql.AppendLine(" R21.KAIK_ZEIOFF + R21.KAIK_ZEI AS URISIR_GOKEI,")
                    Else
                        s_Sql.AppendLine(" R21.MIHA_ZEIOFF + R21.MIHA_ZEI AS URISIR_GOKEI,")
                    End If
                Else
                    If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                        s_Sql.AppendLine(" R21.KAIK_ZEIOFF + R21.KAIK_IKKATUZEI AS URISIR_GOKEI,")
                    Else
                        s_Sql.AppendLine(" R21.MIHA_ZEIOFF + R21.MIHA_IKKATUZEI AS URISIR_GOKEI,")
                    End If
                End If
                s_Sql.AppendLine(" SK.SIRSK_RM")
                s_Sql.AppendLine("FROM")
                s_Sql.AppendLine(" R21_SIRSHA AS R21")
                s_Sql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON")
                s_Sql.AppendLine(" SK.SIRSK_CD = R21.SIHSK_CD AND SK.KAISYA_CD = R21.KAISYA_CD")
                s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                s_Sql.AppendLine(" DN.DENKU_CD = R21.DENKU_CD AND DN.KAISYA_CD = R21.KAISYA_CD")
                s_Sql.AppendLine("WHERE")
                ' Only rows with KEIJO_FL 1 are read here, and the same condition appears in every
                ' running-sum builder below, so period figures and balances count the same rows.
                s_Sql.AppendLine(" R21.KEIJO_FL = " & 1 & " AND ")
                ' The DEN_BNR_CD / DENKU_CD clause is added only for ShaKake and ShaMiha, which
                ' differ only in the last DENKU_CD literal. For SeqKake or SeqMae no such clause
                ' is appended.
                If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                    '                     (仕入データ 仕入データ（掛け)   OR 売上返品データ）  
                    s_Sql.AppendLine(" (R21.DEN_BNR_CD = '1' OR RTRIM(R21.DENKU_CD) = '965' OR RTRIM(R21.DENKU_CD) = '995' ) AND ")
                ElseIf m_Joken.Tyohyo = TyohyoSyu.ShaMiha Then
                    '                     (仕入データ 仕入データ（未払)   OR 売上返品データ）  
                    s_Sql.AppendLine(" (R21.DEN_BNR_CD = '1' OR RTRIM(R21.DENKU_CD) = '965' OR RTRIM(R21.DENKU_CD) = '997' ) AND ")
                End If
                ' BETWEEN includes both ends, and the comparison is on strings, so KikanFr and
                ' KikanTo must use the same character layout as DEN_YMD for the range to be
                ' correct.
                s_Sql.AppendLine(" (R21.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")

                ' Each optional filter line ends with "AND", and the chain is always closed by the
                ' KAISYA_CD line below. An empty field adds nothing, and the statement stays valid
                ' either way.
                If .CdFr <> "" Then
                    s_Sql.AppendLine(" R21.SIHSK_CD >= '" & Com06_ForSql(m_Joken.CdFr, False) & "' AND")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" R21.SIHSK_CD <= '" & Com06_ForSql(m_Joken.CdTo, False) & "' AND")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND")
                End If
                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" SK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND")
                End If
                ' Ari matches neither branch, so no SYUBETU condition is added and both kinds of
                ' supplier are included.
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU <> '" & 1 & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU = '" & 1 & "' AND")
                End If
                ' This is the only WHERE condition with no trailing AND, so it must stay last
                ' after all optional filters; moving it earlier would leave a dangling AND.
                s_Sql.AppendLine(" R21.KAISYA_CD = '" & gstrKaiCd & "' ")
                s_Sql.AppendLine(") AS S")
                '仕入データに紐付く消し込みデータを集計するだけ
                s_Sql.AppendLine("LEFT JOIN ( ")
                ' Clearing amounts are summed per DATA_NO before the join. Joining raw clearing
                ' rows to slip lines would repeat each line once per clearing row and inflate both
                ' totals.
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" KESI.DATA_NO,")
                s_Sql.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN")
                s_Sql.AppendLine("FROM D36_SIR_KESI AS KESI")
                s_Sql.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
                s_Sql.AppendLine(" GROUP BY KESI.DATA_NO")
                s_Sql.AppendLine(") AS KESI ON")
                ' A LEFT JOIN keeps slips that have no clearing rows; their KESI_KIN is NULL and
                ' is later treated as 0 by ISNULL.
                s_Sql.AppendLine(" KESI.DATA_NO = S.DATA_NO")

                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" S.SIHSK_CD,")
                s_Sql.AppendLine(" S.DATA_NO,")
                s_Sql.AppendLine(" S.SIRSK_CD,")
                s_Sql.AppendLine(" S.SIRSK_RM,")
                s_Sql.AppendLine(" S.DEN_YM,")
                s_Sql.AppendLine(" KESI.KESI_KIN")
                s_Sql.AppendLine(") AS S2")
                ' The final grouping drops DATA_NO and SIRSK_CD, so slips from different SIRSK_CD
                ' under one SIHSK_CD are merged into one row per payee code and month.
                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" S2.SIHSK_CD,")
                s_Sql.AppendLine(" S2.SIRSK_RM,")
                s_Sql.AppendLine(" S2.DEN_YM")
                s_Sql.AppendLine("ORDER BY S2.SIHSK_CD,S2.DEN_YM")

                ' A negative result from ExecuteAdapter is treated as a failed read. The message
                ' is set and the function exits with -255 still in place.
                If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "仕入データ、消込データの読み込みに失敗しました"
                    Exit Function
                End If

            End With

            GetData_SirKeshi = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method itself, so the message ends with
            ' the module type and this function's name after the exception text.
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''要件チェック後処理(仕入データ)
    Public Function GetData_Sha(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim s_Sql As New StringBuilder
        ' Returns per payee code and month the sum of DEN_BNR_CD '3' rows in the period, with the
        ' same filters and the same -255/0 and PO_ErrMsg contract as GetData_SirKeshi.
        GetData_Sha = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""
            With (m_Joken)
                '■ＳＱＬ文    'R21_DEN_BNR_CD 3..支払データ 
                '              'R21_DENKU_CD   967.. 繰越（支払）
                '                                        
                '              'C06_DENKU_KIHON掛けフラグ 2..掛けあり 
                '                            未払フラグ 2..未払あり
                '

                s_Sql.Length = 0

                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" N.SIHSK_CD AS CD,")
                s_Sql.AppendLine(" N.SIRSK_RM AS RM,")
                s_Sql.AppendLine(" N.DEN_YM,")
                s_Sql.AppendLine(" SUM(N.NYKSHA_GOKEI) AS NYKSHA_GOKEI")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" R21.SIHSK_CD,")
                s_Sql.AppendLine(" R21.SIRSK_CD,")
                s_Sql.AppendLine(" R21.DATA_NO,")
                s_Sql.AppendLine(" LEFT(R21.DEN_YMD,6) AS DEN_YM,")
                ' The amount always uses the per-line ZEI column and ignores ZeiSyutuHou. ShaKake
                ' reads the KAIK pair and any other Tyohyo the MIHA pair.
                If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                    s_Sql.AppendLine(" (R21.KAIK_ZEIOFF + R21.KAIK_ZEI) AS NYKSHA_GOKEI,")
                Else
                    s_Sql.AppendLine(" (R21.MIHA_ZEIOFF + R21.MIHA_ZEI) AS NYKSHA_GOKEI,")
                End If
                s_Sql.AppendLine(" SK.SIRSK_RM")
                s_Sql.AppendLine("FROM")
                s_Sql.AppendLine(" R21_SIRSHA AS R21")
                s_Sql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON")
                s_Sql.AppendLine(" SK.SIRSK_CD = R21.SIHSK_CD AND SK.KAISYA_CD = R21.KAISYA_CD")
                s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                s_Sql.AppendLine(" DN.DENKU_CD = R21.DENKU_CD AND DN.KAISYA_CD = R21.KAISYA_CD")
                s_Sql.AppendLine("WHERE")
                ' Unlike GetData_SirKeshi, this query has no KEIJO_FL condition, so rows are read
                ' regardless of that flag.
                s_Sql.AppendLine(" R21.DEN_BNR_CD = '3' AND ")
                s_Sql.AppendLine(" (R21.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")

                If .CdFr <> "" Then
                    s_Sql.AppendLine(" R21.SIHSK_CD >= '" & Com06_ForSql(m_Joken.CdFr, False) & "' AND")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" R21.SIHSK_CD <= '" & Com06_ForSql(m_Joken.CdTo, False) & "' AND")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND")
                End If
                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" SK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU <> '" & 1 & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU = '" & 1 & "' AND")
                End If
                s_Sql.AppendLine(" R21.KAISYA_CD = '" & gstrKaiCd & "' ")
                s_Sql.AppendLine(") AS N")

                ' SIRSK_CD is in the grouping but not selected, so one SIHSK_CD can return more
                ' than one row for the same month when several SIRSK_CD values feed it.
                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" N.SIHSK_CD,")
                s_Sql.AppendLine(" N.SIRSK_CD,")
                s_Sql.AppendLine(" N.SIRSK_RM,")
                s_Sql.AppendLine(" N.DEN_YM")
                s_Sql.AppendLine("ORDER BY N.SIHSK_CD, N.DEN_YM")

                If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "支払データの読み込みに失敗しました"
                    Exit Function
                End If

            End With

            GetData_Sha = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''仕入残高金額を取得する
    Public Function GetSirZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim s_Sql As New StringBuilder
        ' Builds one row per payee balance record with its stored opening amount plus two derived
        ' balances: START_ZAN just before KikanFr and END_ZAN at KikanTo. Same -255/0 and
        ' PO_ErrMsg contract as the other readers.
        GetSirZandaka = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""
            s_Sql.Length = 0

            '■ＳＱＬ文 *** 日計と同じ 
            s_Sql.Length = 0

            s_Sql.AppendLine("SELECT ")
            s_Sql.AppendLine(" ZN.SIHSK_CD AS CD, ")
            s_Sql.AppendLine(" SK.SIRSK_RM AS RM, ")
            ' ShaKake reads ST_KAZN_KIN and any other Tyohyo reads ST_MIZN_KIN. MIOTI_ZAN is fixed
            ' at 0 on this side, so the result has the same column set as GetUriZandaka.
            If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                s_Sql.AppendLine(" ZN.ST_KAZN_KIN, ")
                s_Sql.AppendLine(" 0 AS MIOTI_ZAN, ")
                ' Each missing running sum counts as 0. For example, ST_KAZN_KIN 50000, B_Sir
                ' 20000 and no B_Sha row give START_ZAN 50000 + 20000 + 0 = 70000. The amounts are
                ' added exactly as the subqueries return them.
                s_Sql.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
            Else
                s_Sql.AppendLine(" ZN.ST_MIZN_KIN, ")
                s_Sql.AppendLine(" 0 AS MIOTI_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_MIZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_MIZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
            End If
            s_Sql.AppendLine("FROM")
            s_Sql.AppendLine(" M64_SIHSK_ZAN AS ZN ")
            s_Sql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            ' The optional filters are placed in the ON clause of this INNER JOIN rather than in
            ' WHERE. Because the join is inner, a balance row whose M42_SIRSK row fails any filter
            ' is dropped, which has the same effect as a WHERE filter.
            s_Sql.AppendLine(" SK.SIRSK_CD = ZN.SIHSK_CD AND ")

            With m_Joken
                If .CdFr <> "" Then
                    s_Sql.AppendLine(" ZN.SIHSK_CD >= '" & Com06_ForSql(.CdFr, False) & "' AND ")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" ZN.SIHSK_CD <= '" & Com06_ForSql(.CdTo, False) & "' AND ")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
                End If

                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" SK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND ")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND ")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND ")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND ")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND ")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND ")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
                End If

                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU <> '" & 1 & "' AND ")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" SK.SIRSK_SYUBETU = '" & 1 & "' AND ")
                End If
            End With
            ' Closes the ON clause. SK.KAISYA_CD must stay the last condition, since every filter
            ' before it ends with AND.
            s_Sql.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The B_ joins sum movements up to the day before KikanFr and the C_ joins sum them up
            ' to KikanTo. Each returns one row per SIHSK_CD, so the LEFT JOINs cannot repeat a
            ' balance row.
            If m_Joken.Tyohyo = TyohyoSyu.ShaKake Then
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
            Else
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMihaSir("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMihaSha("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMihaSir("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMihaSha("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
            End If
            ' The company filter on ZN is applied here. SK's company was already matched in the ON
            ' clause, so both tables are limited to gstrKaiCd.
            s_Sql.AppendLine("WHERE ")
            s_Sql.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            s_Sql.AppendLine("ORDER BY ZN.SIHSK_CD ")

            '仕入データ
            If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Function
            End If

            GetSirZandaka = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of a subquery giving SUM(KIN) per SIHSK_CD, for embedding as a LEFT JOIN in
    ''' GetSirZandaka. PI_Kikan "From" sums the rows before KikanFr; any other value sums through
    ''' KikanTo.
    ''' </summary>
    Public Function SubMakeSql_RuiSir(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SIHSK_CD, ")
        ' The amount is the KAIK pair with either the per-line or the IKKATUZEI tax, following
        ' ZeiSyutuHou, so the running sums use the same tax basis that the period query used.
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            s_Sql.AppendLine(" (TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI) AS KIN ")
        Else
            s_Sql.AppendLine(" (TUR.KAIK_ZEIOFF + TUR.KAIK_IKKATUZEI) AS KIN ")
        End If
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        ' Slip rows are joined to each balance record by code and by a date window, so only
        ' movements after that code's own ST_KAZN_YMD count toward its running sum.
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '1' OR TUR.DEN_BNR_CD = '9' ) AND ")

        ' The "From" window is strict on both sides (after the balance date, before KikanFr), so a
        ' slip dated exactly on KikanFr falls into the period, not the opening balance. The other
        ' window includes KikanTo itself.
        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        ' KEIJO_FL 1 and the company code sit in the ON clause of the inner join, so they filter
        ' the slip rows before the C06_DENKU join.
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Only slip kinds whose C06_DENKU row has a nonzero KAIK_FUGO and GENKAKE_FL 1 contribute.
        ' A DENKU_CD with no matching C06_DENKU row drops the slip from the sum.
        s_Sql.AppendLine(" DN.KAIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SIHSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' Same shape and windows as SubMakeSql_RuiSir, but summing the MIHA pair. The date window
    ''' still starts after ST_KAZN_YMD and the slip kinds are still selected by KAIK_FUGO, as in the
    ''' KAIK version.
    ''' </summary>
    Public Function SubMakeSql_RuiMihaSir(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SIHSK_CD, ")
        ' The tax column follows ZeiSyutuHou in the same way as in GetData_SirKeshi, so the
        ' running sums and the period rows use one tax basis.
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            s_Sql.AppendLine(" (TUR.MIHA_ZEIOFF + TUR.MIHA_ZEI) AS KIN ")
        Else
            s_Sql.AppendLine(" (TUR.MIHA_ZEIOFF + TUR.MIHA_IKKATUZEI) AS KIN ")
        End If
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '1' OR TUR.DEN_BNR_CD = '9' ) AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.KAIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SIHSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' Running sum of DEN_BNR_CD '3' rows per SIHSK_CD, used as B_Sha or C_Sha in GetSirZandaka
    ''' with the same From/To windows and C06_DENKU conditions as SubMakeSql_RuiSir.
    ''' </summary>
    Public Function SubMakeSql_RuiSha(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SIHSK_CD, ")
        ' Always the per-line ZEI column, whatever ZeiSyutuHou holds, which matches the amount
        ' used by GetData_Sha.
        s_Sql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI AS KIN ")
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.KAIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SIHSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' MIHA counterpart of SubMakeSql_RuiSha, chosen by GetSirZandaka for every Tyohyo other than
    ''' ShaKake. Its windows start after ST_KAZN_YMD.
    ''' </summary>
    Public Function SubMakeSql_RuiMihaSha(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SIHSK_CD, ")
        ' Per-line ZEI only, matching the MIHA amount in GetData_Sha.
        s_Sql.AppendLine("TUR.MIHA_ZEIOFF + TUR.MIHA_ZEI AS KIN ")
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.KAIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SIHSK_CD ")
        Return s_Sql.ToString
    End Function

#End Region

#Region "売上"

    ''要件チェック後処理(売上データ)
    Public Function GetData_UriKeshi(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim s_Sql As New StringBuilder
        ' Customer-side counterpart of GetData_SirKeshi: total, cleared and uncleared amounts per
        ' billing code (SEQSK_CD) and month, built in the same three levels. Returns 0 on success
        ' or -255 with PO_ErrMsg.
        GetData_UriKeshi = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""

            With (m_Joken)


                '■ＳＱＬ文  消込データ ' R11_DEN_BNR_CD   5..売上データ
                '                       ' D16_DEN_BNR_CD   5..売上データ
                '                                         9..売上返品データ
                '                       ' C06_DENKU  売掛フラグ(GENKAKE_FL) 1..売掛
                '                       '            未収フラグ(KAIK_FUGO)  1..未収
                '                       '　　　　　　　　　　　　　　　　　 3..前受
                s_Sql.Length = 0

                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" S2.SEQSK_CD AS CD,")
                s_Sql.AppendLine(" S2.TOKSK_RM AS RM,")
                s_Sql.AppendLine(" S2.DEN_YM,")
                s_Sql.AppendLine(" SUM(S2.URISIR_GOKEI) AS URISIR_GOKEI,")
                s_Sql.AppendLine(" ISNULL(SUM(S2.KESI_KIN),0) AS KESI_KIN,")
                s_Sql.AppendLine(" SUM(S2.URISIR_GOKEI) - ISNULL(SUM(S2.KESI_KIN),0) AS MIKESHI_KIN")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" /** ◆◆◆S2 ここから           　**/ ")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" S.SEQSK_CD,")
                s_Sql.AppendLine(" S.TOKSK_CD,")
                s_Sql.AppendLine(" S.TOKSK_RM,")
                s_Sql.AppendLine(" S.DEN_YM,")
                s_Sql.AppendLine(" SUM(S.URISIR_GOKEI) AS URISIR_GOKEI,")
                s_Sql.AppendLine(" KESI.KESI_KIN AS KESI_KIN")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" /** ◆◆◆S ここから　**/ ")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" R11.SEQSK_CD,")
                s_Sql.AppendLine(" R11.TOKSK_CD,")
                s_Sql.AppendLine(" R11.DATA_NO,")
                s_Sql.AppendLine(" LEFT(R11.DEN_YMD,6) AS DEN_YM,")
                '------- 税転嫁
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    s_Sql.AppendLine(" R11.ZEIOFF + R11.ZEI AS URISIR_GOKEI,")
                Else
                    s_Sql.AppendLine(" R11.ZEIOFF + R11.IKKATUZEI AS URISIR_GOKEI,")
                End If
                s_Sql.AppendLine(" TK.TOKSK_RM")
                s_Sql.AppendLine("FROM")
                ' SeqKake reads R11_URINYUKN and SeqMae reads R14_URINYUKNMAE, both under the
                ' alias R11, so every later line refers to R11 whichever table was chosen.
                If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                    s_Sql.AppendLine(" R11_URINYUKN AS R11")
                ElseIf m_Joken.Tyohyo = TyohyoSyu.SeqMae Then
                    s_Sql.AppendLine(" R14_URINYUKNMAE AS R11")
                End If
                s_Sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON")
                s_Sql.AppendLine(" TK.TOKSK_CD = R11.SEQSK_CD AND TK.KAISYA_CD = R11.KAISYA_CD")
                s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                s_Sql.AppendLine(" DN.DENKU_CD = R11.DENKU_CD AND DN.KAISYA_CD = R11.KAISYA_CD")
                s_Sql.AppendLine("WHERE")
                s_Sql.AppendLine(" R11.KEIJO_FL = " & 1 & " AND ")
                ' Unlike the supplier query, the slip-kind clause is always added here, whatever
                ' Tyohyo holds.
                s_Sql.AppendLine(" (R11.DEN_BNR_CD = '5' OR R11.DEN_BNR_CD = '9' ) AND ")
                s_Sql.AppendLine(" (R11.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")

                If .CdFr <> "" Then
                    s_Sql.AppendLine(" R11.SEQSK_CD >= '" & Com06_ForSql(m_Joken.CdFr, False) & "' AND")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" R11.SEQSK_CD <= '" & Com06_ForSql(m_Joken.CdTo, False) & "' AND")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND")
                End If
                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" TK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU <> '" & 1 & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU = '" & 1 & "' AND")
                End If

                ' SeqKake keeps slip kinds with GENKAKE_FL '1'. Any other Tyohyo keeps GENKAKE_FL
                ' '3' or the single DENKU_CD '689'. The parentheses keep the OR from absorbing the
                ' company condition that follows.
                If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                    s_Sql.AppendLine(" DN.GENKAKE_FL ='" & 1 & "' AND")
                Else
                    '                           (前受)                  （日入金)
                    s_Sql.AppendLine(" (DN.GENKAKE_FL ='" & 3 & "' OR")
                    s_Sql.AppendLine(" DN.DENKU_CD ='689') AND")

                End If

                s_Sql.AppendLine(" R11.KAISYA_CD = '" & gstrKaiCd & "' ")
                s_Sql.AppendLine(") AS S")
                '消し込みデータに紐付く消し込みデータを集計するだけ
                s_Sql.AppendLine(" /** ◆◆◆S ここまで　**/ ")
                s_Sql.AppendLine("LEFT JOIN ( ")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" KESI.DATA_NO,")
                s_Sql.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN")
                s_Sql.AppendLine("FROM D16_URI_KESI AS KESI")
                s_Sql.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' The clearing rows are narrowed by their own DEN_BNR_CD: '5' for SeqKake, 'H'
                ' otherwise. Only clearings of that kind reduce MIKESHI_KIN.
                If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                    '        売上消し込みデータ
                    s_Sql.AppendLine("  AND KESI.DEN_BNR_CD = '5' ")
                Else
                    s_Sql.AppendLine("  AND KESI.DEN_BNR_CD = 'H' ")
                End If
                s_Sql.AppendLine(" GROUP BY KESI.DATA_NO")
                s_Sql.AppendLine(") AS KESI ON")
                s_Sql.AppendLine(" KESI.DATA_NO = S.DATA_NO")

                ' As on the supplier side, grouping by DATA_NO and the pre-summed KESI_KIN counts
                ' each slip's clearing once before the per-code, per-month totals.
                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" S.SEQSK_CD,")
                s_Sql.AppendLine(" S.DATA_NO,")
                s_Sql.AppendLine(" S.TOKSK_CD,")
                s_Sql.AppendLine(" S.TOKSK_RM,")
                s_Sql.AppendLine(" S.DEN_YM,")
                s_Sql.AppendLine(" KESI.KESI_KIN")
                s_Sql.AppendLine(") AS S2")
                s_Sql.AppendLine(" /** ◆◆◆S2 ここまで           　**/ ")
                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" S2.SEQSK_CD,")
                s_Sql.AppendLine(" S2.TOKSK_RM,")
                s_Sql.AppendLine(" S2.DEN_YM")
                s_Sql.AppendLine("ORDER BY S2.SEQSK_CD,S2.DEN_YM")

                If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "売上データ、消込データの読み込みに失敗しました"
                    Exit Function
                End If

            End With

            GetData_UriKeshi = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''要件チェック後処理(入金データ)
    Public Function GetData_Nyk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim s_Sql As New StringBuilder
        ' Returns per billing code and month the sum of DEN_BNR_CD '6' rows in the period, using
        ' the same source table choice, filters and contract as GetData_UriKeshi.
        GetData_Nyk = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""

            With (m_Joken)

                '■ＳＱＬ文  入金データ
                'R11_DEN_BNR_CD 6..入金データ（外金)
                'C06_DENKU_KIHON  前受けフラグ 1..前受け
                '                             3..繰越（日入金)
                s_Sql.Length = 0

                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" N.SEQSK_CD AS CD,")
                s_Sql.AppendLine(" N.TOKSK_RM AS RM,")
                s_Sql.AppendLine(" N.DEN_YM,")
                s_Sql.AppendLine(" SUM(N.NYKSHA_GOKEI) AS NYKSHA_GOKEI")
                s_Sql.AppendLine(" FROM")
                s_Sql.AppendLine(" (")
                s_Sql.AppendLine("SELECT")
                s_Sql.AppendLine(" R11.SEQSK_CD,")
                s_Sql.AppendLine(" R11.TOKSK_CD,")
                s_Sql.AppendLine(" R11.DATA_NO,")
                s_Sql.AppendLine(" LEFT(R11.DEN_YMD,6) AS DEN_YM,")
                ' Always the per-line ZEI column, so ZeiSyutuHou does not change these amounts.
                s_Sql.AppendLine(" R11.ZEIOFF + R11.ZEI AS NYKSHA_GOKEI,")
                s_Sql.AppendLine(" TK.TOKSK_RM")
                s_Sql.AppendLine("FROM")
                If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                    s_Sql.AppendLine(" R11_URINYUKN AS R11")
                ElseIf m_Joken.Tyohyo = TyohyoSyu.SeqMae Then
                    s_Sql.AppendLine(" R14_URINYUKNMAE AS R11")
                End If
                s_Sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON")
                s_Sql.AppendLine(" TK.TOKSK_CD = R11.SEQSK_CD AND TK.KAISYA_CD = R11.KAISYA_CD")
                s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                s_Sql.AppendLine(" DN.DENKU_CD = R11.DENKU_CD AND DN.KAISYA_CD = R11.KAISYA_CD")
                s_Sql.AppendLine("WHERE")
                ' There is no KEIJO_FL condition here, unlike GetData_UriKeshi and the running-sum
                ' builders.
                s_Sql.AppendLine(" R11.DEN_BNR_CD = '6' AND ")
                s_Sql.AppendLine(" (R11.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")

                If .CdFr <> "" Then
                    s_Sql.AppendLine(" R11.SEQSK_CD >= '" & Com06_ForSql(m_Joken.CdFr, False) & "' AND")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" R11.SEQSK_CD <= '" & Com06_ForSql(m_Joken.CdTo, False) & "' AND")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND")
                End If
                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" TK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU <> '" & 1 & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU = '" & 1 & "' AND")
                End If

                ' Uses the same GENKAKE_FL / DENKU_CD '689' split by Tyohyo as GetData_UriKeshi,
                ' so both result sets cover the same slip kinds.
                If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                    s_Sql.AppendLine(" DN.GENKAKE_FL ='" & 1 & "' AND")
                Else
                    '                           (前受)                  （日入金)
                    s_Sql.AppendLine(" (DN.GENKAKE_FL ='" & 3 & "' OR")
                    s_Sql.AppendLine(" DN.DENKU_CD ='689') AND")

                End If
                s_Sql.AppendLine(" R11.KAISYA_CD = '" & gstrKaiCd & "' ")
                s_Sql.AppendLine(") AS N")

                ' TOKSK_CD is grouped but not selected, so one SEQSK_CD can return several rows
                ' for the same month.
                s_Sql.AppendLine("GROUP BY")
                s_Sql.AppendLine(" N.SEQSK_CD,")
                s_Sql.AppendLine(" N.TOKSK_CD,")
                s_Sql.AppendLine(" N.TOKSK_RM,")
                s_Sql.AppendLine(" N.DEN_YM")
                s_Sql.AppendLine("ORDER BY N.SEQSK_CD, N.DEN_YM")

                If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "入金データの読み込みに失敗しました"
                    Exit Function
                End If
            End With

            GetData_Nyk = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''売上残高金額を取得する
    Public Function GetUriZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim s_Sql As New StringBuilder
        ' Customer-side counterpart of GetSirZandaka. It returns one row per billing-code balance
        ' record with the stored opening amount, START_ZAN, END_ZAN and MIOTI_ZAN, with the same
        ' -255/0 contract.
        GetUriZandaka = -255

        Try
            'メッセージを初期化
            PO_ErrMsg = ""
            s_Sql.Length = 0

            '■ＳＱＬ文
            s_Sql.Length = 0

            s_Sql.AppendLine("SELECT ")
            s_Sql.AppendLine(" ZN.SEQSK_CD AS CD, ")
            s_Sql.AppendLine(" TK.TOKSK_RM AS RM, ")
            ' SeqKake starts from ST_URZN_KIN; any other Tyohyo starts from ST_MAZN_KIN and fixes
            ' MIOTI_ZAN at 0.
            If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                s_Sql.AppendLine(" ZN.ST_URZN_KIN, ")
                ' MIOTI_ZAN is a separate column and is not added into START_ZAN or END_ZAN. Codes
                ' with no matching rows in SubMakeSql_MiotiZan get 0.
                s_Sql.AppendLine(" IsNull(MiZan.MIOTI_KIN, 0) AS MIOTI_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_URZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")
            Else
                s_Sql.AppendLine(" ZN.ST_MAZN_KIN, ")
                s_Sql.AppendLine(" 0 AS MIOTI_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                s_Sql.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")
            End If
            s_Sql.AppendLine("FROM")
            s_Sql.AppendLine(" M63_SEQSK_ZAN AS ZN ")
            s_Sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            ' As in GetSirZandaka, the optional filters go into the ON clause of this inner join
            ' and are closed by the TK.KAISYA_CD line after the With block.
            s_Sql.AppendLine(" TK.TOKSK_CD = ZN.SEQSK_CD AND ")

            With m_Joken
                If .CdFr <> "" Then
                    s_Sql.AppendLine(" ZN.SEQSK_CD >= '" & Com06_ForSql(.CdFr, False) & "' AND ")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" ZN.SEQSK_CD <= '" & Com06_ForSql(.CdTo, False) & "' AND ")
                End If
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
                End If

                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" TK.TIKU_CD = '" & Com06_ForSql(.TikuCd, False) & "' AND ")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND ")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND ")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND ")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND ")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND ")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
                End If

                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU <> '" & 1 & "' AND ")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU = '" & 1 & "' AND ")
                End If

            End With
            s_Sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Each embedded subquery returns one row per SEQSK_CD, so each LEFT JOIN adds at most
            ' one match per balance row. The MiZan join is made only for SeqKake.
            If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_MiotiZan() & ") AS MiZan ON MiZan.SEQSK_CD = ZN.SEQSK_CD ")
            Else
                ' Any Tyohyo other than SeqKake uses the R14-based builders, whose windows start
                ' after ST_MAZN_YMD instead of ST_URZN_YMD.
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                s_Sql.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            End If

            s_Sql.AppendLine("WHERE ")
            s_Sql.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            s_Sql.AppendLine("ORDER BY ZN.SEQSK_CD ")

            If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Function
            End If


            GetUriZandaka = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Running sum of DEN_BNR_CD '5' and '9' rows per SEQSK_CD for GetUriZandaka. "From" stops
    ''' before KikanFr and any other value runs through KikanTo.
    ''' </summary>
    Public Function SubMakeSql_RuiUri(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SEQSK_CD, ")
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            s_Sql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        Else
            s_Sql.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
        End If
        s_Sql.AppendLine("FROM ")
        s_Sql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        ' The source table follows Tyohyo. Only SeqKake and SeqMae append a table, which
        ' GetUriZandaka satisfies because it calls this builder only for SeqKake.
        If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
            s_Sql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ElseIf m_Joken.Tyohyo = TyohyoSyu.SeqMae Then
            s_Sql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TUR ON ")
        End If
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '5' OR TUR.DEN_BNR_CD = '9' ) AND ")

        If PI_Kikan = "From" Then
            ' The window always starts after ST_URZN_YMD, so each code's running sum begins where
            ' its stored balance date leaves off.
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Only slip kinds with a nonzero URIK_FUGO and GENKAKE_FL 1 are counted, which differs
        ' from the R14 builders that test MUKE_FUGO and GENKAKE_FL 3.
        s_Sql.AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SEQSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' Advance-receipt sales sum from R14_URINYUKNMAE. The lower bound is ST_MAZN_YMD, the date of the advance balance, and
    ''' only slip kinds with GENKAKE_FL 3 and a nonzero MUKE_FUGO are counted.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeUri(ByVal PI_Kikan As String) As String
        ' The From/To split follows the other running-sum builders: before KikanFr for "From",
        ' through KikanTo otherwise. The tax column follows ZeiSyutuHou.
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TMA.SEQSK_CD,")
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            s_Sql.AppendLine("TMA.ZEIOFF + TMA.ZEI AS KIN ")
        Else
            s_Sql.AppendLine("TMA.ZEIOFF + TMA.IKKATUZEI AS KIN ")
        End If
        s_Sql.AppendLine("FROM ")
        s_Sql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        s_Sql.AppendLine(" (TMA.DEN_BNR_CD = '5' OR TMA.DEN_BNR_CD = '9' ) AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TMA.DEN_YMD > ZAN.ST_MAZN_YMD AND ")
            s_Sql.AppendLine("TMA.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            s_Sql.AppendLine("TMA.DEN_YMD > ZAN.ST_MAZN_YMD AND ")
            s_Sql.AppendLine("TMA.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        s_Sql.AppendLine(" TMA.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.MUKE_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 3 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SEQSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' Running sum of DEN_BNR_CD '6' rows per SEQSK_CD, used as B_Nyk or C_Nyk for SeqKake in
    ''' GetUriZandaka.
    ''' </summary>
    Public Function SubMakeSql_RuiNyk(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TUR.SEQSK_CD, ")
        ' Per-line ZEI only, matching the amount that GetData_Nyk reports for the period.
        s_Sql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")

        If m_Joken.Tyohyo = TyohyoSyu.SeqKake Then
            s_Sql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ElseIf m_Joken.Tyohyo = TyohyoSyu.SeqMae Then
            s_Sql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TUR ON ")
        End If

        ' The window below starts after ST_URZN_YMD for both source tables. The C06_DENKU
        ' conditions are the same URIK_FUGO and GENKAKE_FL 1 pair used by SubMakeSql_RuiUri.
        s_Sql.AppendLine(" (TUR.DEN_BNR_CD = '6') AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            s_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            s_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        s_Sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
        s_Sql.AppendLine(" DN.GENKAKE_FL =" & 1 & " AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SEQSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' Running sum of DEN_BNR_CD '6' rows from R14_URINYUKNMAE per SEQSK_CD, counted after
    ''' ST_MAZN_YMD and used by GetUriZandaka for every Tyohyo other than SeqKake.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeNyk(ByVal PI_Kikan As String) As String
        Dim s_Sql As New StringBuilder
        s_Sql.Length = 0
        s_Sql.AppendLine(" SELECT SEQSK_CD,SUM(KIN) AS KIN FROM (")
        s_Sql.AppendLine(" SELECT ")
        s_Sql.AppendLine(" TMA.SEQSK_CD,")
        s_Sql.AppendLine(" (TMA.ZEIOFF + TMA.ZEI) AS KIN ")
        s_Sql.AppendLine("FROM")
        s_Sql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        s_Sql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        s_Sql.AppendLine(" (TMA.DEN_BNR_CD = '6') AND ")

        If PI_Kikan = "From" Then
            s_Sql.AppendLine("TMA.DEN_YMD > ZAN.ST_MAZN_YMD AND ")
            s_Sql.AppendLine("TMA.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            s_Sql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            s_Sql.AppendLine("TMA.DEN_YMD > ZAN.ST_MAZN_YMD AND ")
            s_Sql.AppendLine("TMA.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            s_Sql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        s_Sql.AppendLine(" TMA.KEIJO_FL = " & 1 & " AND ")
        s_Sql.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        s_Sql.AppendLine(" DN.MUKE_FUGO <> " & 0 & " AND ")
        ' Accepts GENKAKE_FL 3 or the single DENKU_CD '689', matching the slip kinds GetData_Nyk
        ' reads when Tyohyo is not SeqKake. The parentheses keep the OR separate from the join
        ' conditions.
        s_Sql.AppendLine(" (DN.GENKAKE_FL =" & 3 & " OR ")
        s_Sql.AppendLine(" DN.DENKU_CD ='689') AND ")
        s_Sql.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(" WHERE ")
        s_Sql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        s_Sql.AppendLine(") AS RUI ")
        s_Sql.AppendLine("GROUP BY SEQSK_CD ")
        Return s_Sql.ToString
    End Function

    ''' <summary>
    ''' 未落手形を求めるサブクエリ
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SubMakeSql_MiotiZan() As String
        ' Sums KIN per SEQSK_CD over bill lines received after the code's ST_URZN_YMD and on or
        ' before KikanFr whose TEG_YMD_HEN falls after KikanFr. These are bills already held at
        ' the start of the period and not yet due by then.
        Dim s_Sql As New StringBuilder
        With m_Joken
            s_Sql.Length = 0
            s_Sql.AppendLine("SELECT ")
            s_Sql.AppendLine(" H.SEQSK_CD, ")
            s_Sql.AppendLine(" SUM(B.KIN) AS MIOTI_KIN ")
            s_Sql.AppendLine("FROM ")
            s_Sql.AppendLine(" D71_NYUKN_HD AS H ")
            s_Sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
            s_Sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
            s_Sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON  ")
            s_Sql.AppendLine("  TK.TOKSK_CD = H.SEQSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
            s_Sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON")
            s_Sql.AppendLine("  ZAN.SEQSK_CD = H.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")
            s_Sql.AppendLine(" WHERE ")

            ' Only the code range is applied here. The other customer filters take effect through
            ' the TK inner join in GetUriZandaka, where this subquery's rows are matched.
            If .CdFr <> "" Then
                s_Sql.AppendLine(" H.SEQSK_CD >= '" & Com06_ForSql(.CdFr, False) & "' AND")
            End If
            If .CdTo <> "" Then
                s_Sql.AppendLine(" H.SEQSK_CD <= '" & Com06_ForSql(.CdTo, False) & "' AND")
            End If


            ' The fixed list of DENKU_CD literals limits the rows to bill lines; the same list is
            ' repeated in GetData_Tegata, so a change must be made in both places.
            Dim s_str As String = "'614','684','61D','61F'"

            s_Sql.AppendLine(" B.DENKU_CD IN (" & s_str & ") AND")   '入金手形
            ' A strict comparison against KikanFr, so a bill whose TEG_YMD_HEN equals KikanFr is
            ' not counted.
            s_Sql.AppendLine("  B.TEG_YMD_HEN > '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")

            s_Sql.AppendLine("  H.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            ' Receipt is capped at KikanFr inclusive, while GetData_Tegata caps it at KikanTo.
            s_Sql.AppendLine("  H.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")


            s_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            s_Sql.AppendLine(" GROUP BY H.SEQSK_CD ")
        End With
        Return s_Sql.ToString
    End Function


    ''' <summary>
    ''' 未落手形データを取得するためのシーケンスＳＱＬ 主にソートで使用するため
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_Tegata(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim s_Sql As New StringBuilder
        ' Returns bill-line totals per code, receipt month (first six characters of DEN_YMD) and
        ' TEG_YMD_HEN, with the -255/0 and PO_ErrMsg contract of the other readers. The query has
        ' no ORDER BY, so row order is not fixed by the SQL.
        GetData_Tegata = -255

        Try

            PO_ErrMsg = ""
            With (m_Joken)

                s_Sql.Length = 0

                s_Sql.AppendLine("SELECT ")
                s_Sql.AppendLine(" H.SEQSK_CD AS CD, ")
                s_Sql.AppendLine(" LEFT(H.DEN_YMD,6) AS DEN_YM,")
                s_Sql.AppendLine(" B.TEG_YMD_HEN AS TEG_YMD,")
                s_Sql.AppendLine(" SUM(B.KIN) AS MIOTI_KIN ")
                s_Sql.AppendLine("FROM ")
                s_Sql.AppendLine(" D71_NYUKN_HD AS H ")
                s_Sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON ")
                s_Sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "'")
                s_Sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON  ")
                s_Sql.AppendLine("  TK.TOKSK_CD = H.SEQSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
                s_Sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON")
                s_Sql.AppendLine("  ZAN.SEQSK_CD = H.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")
                s_Sql.AppendLine(" WHERE ")

                If .CdFr <> "" Then
                    s_Sql.AppendLine(" H.SEQSK_CD >= '" & Com06_ForSql(m_Joken.CdFr, False) & "' AND")
                End If
                If .CdTo <> "" Then
                    s_Sql.AppendLine(" H.SEQSK_CD <= '" & Com06_ForSql(m_Joken.CdTo, False) & "' AND")
                End If

                ' Unlike SubMakeSql_MiotiZan, this query applies every customer filter, including
                ' the SYUBETU choice from Jisya.
                If .TanCd <> "" Then
                    s_Sql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(m_Joken.TanCd, False) & "' AND")
                End If
                If .TikuCd <> "" Then
                    s_Sql.AppendLine(" TK.TIKU_CD = '" & Com06_ForSql(m_Joken.TikuCd, False) & "' AND")
                End If
                If .Kbn1 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Kbn1, False) + "' AND")
                End If
                If .Kbn2 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Kbn2, False) + "' AND")
                End If
                If .Kbn3 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Kbn3, False) + "' AND")
                End If
                If .Kbn4 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Kbn4, False) + "' AND")
                End If
                If .Kbn5 <> "" Then
                    s_Sql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Kbn5, False) + "' AND")
                End If
                If .JigyouCd <> "" Then
                    s_Sql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(m_Joken.JigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU <> '" & 1 & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    s_Sql.AppendLine(" TK.TOKSK_SYUBETU = '" & 1 & "' AND")
                End If
                Dim s_str As String = "'614','684','61D','61F'"

                s_Sql.AppendLine(" B.DENKU_CD IN (" & s_str & ") AND")   '入金手形
                ' No TEG_YMD_HEN condition is applied, so bills already due are returned too, each
                ' row carrying its date for the caller to compare.
                s_Sql.AppendLine("  H.DEN_YMD > ZAN.ST_URZN_YMD AND ")

                s_Sql.AppendLine("  H.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ") 'ここは到着月末日

                s_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' The grouping must repeat the LEFT(H.DEN_YMD,6) expression exactly, because the
                ' DEN_YM alias cannot be used in GROUP BY.
                s_Sql.AppendLine(" GROUP BY H.SEQSK_CD, LEFT(H.DEN_YMD,6), B.TEG_YMD_HEN ")

                If gcnnMain.ExecuteAdapter(s_Sql.ToString, PO_ds, "") < 0 Then
                    PO_ErrMsg = "未落手形の読み込みに失敗しました"
                    Exit Function
                End If

            End With

            GetData_Tegata = 0

        Catch ex As Exception
            Dim s_StackTrace As New StackTrace
            Dim s_stFrm As StackFrame
            s_stFrm = s_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & s_stFrm.GetMethod.ReflectedType.ToString & vbCrLf & s_stFrm.GetMethod.Name
        End Try
    End Function

#End Region

End Module
