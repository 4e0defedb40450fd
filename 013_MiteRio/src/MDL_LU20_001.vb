Imports System.Text

''' <summary>
''' Produces the collection schedule report data. GetData is the entry point: it gets SQL from
''' SubMakeSql, which calls SubMakeJokenSql to turn the shared m_Joken into WHERE conditions in
''' m_JokenSql. It then runs the query, splits the result into one table per sales rep when the
''' layout needs it, and appends subtotal and total rows. Finally it can mark rows that have a
''' matching deposit slip through Set_AddNykDen.
''' </summary>
Module MDL_LU20_001

#Region "定数定義"

    ''' <summary>
    ''' 帳票種別
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TyohyoSyu
        ''' <summary>要入日(回収予定日)→ｾｭｰ先</summary>
        YoteiYmd_SeqskCd = 0
        ''' <summary>ｾｭｰ先→要入日(回収予定日)</summary>
        SeqskCd_YoteiYmd
        ''' <summary>営業担当者コード→回収予定日→ｾｭｰ先コード</summary>
        EigTanto_YoteiYmd_SeqskCd
        ''' <summary>営業担当者コード→ｾｭｰ先コード→回収予定日</summary>
        EigTanto_SeqskCd_YoteiYmd

        ''' <summary>回収予定日→ｾｭｰ先(ｶﾅ)</summary>
        YoteiYmd_SeqskKm
        ''' <summary>ｾｭｰ先(ｶﾅ)→回収予定日</summary>
        SeqskKm_YoteiYmd
        ''' <summary>営業担当者コード→回収予定日→ｾｭｰ先コード(ｶﾅ)</summary>
        EigTanto_YoteiYmd_SeqskKm
        ''' <summary>営業担当者コード→ｾｭｰ先コード(ｶﾅ)→回収予定日</summary>
        EigTanto_SeqskKm_YoteiYmd
    End Enum
    ''' <summary>
    ''' Holds the extraction conditions that the SQL builders read through m_Joken. For every string
    ''' field, an empty string means no condition is added for it.
    ''' </summary>
    Public Structure Joken                '抽出条件格納構造体
        Public Tyohyo As TyohyoSyu      '帳票種別

        Public YoteiYmdFr, YoteiYmdTo As String            '処理対象年月Fr～To
        Public SeqskCdFr, SeqskCdTo As String          'セールス先Fr～To
        Public NyukinGrpKbn As String           '入金グループ区分
        Public ShowAddNykDen As Boolean         '指定した入金伝票を追加表示
        Public NykYmd As String                 '入金伝票日付
        Public SimeYmd As String               '締め日
        Public TokBnrCd1 As String                  '得意先分類コード１
        Public TokTanCd As String               '得意先担当者コード
        Public TokskKbn1 As String              '得意先区分１～５
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokJigyouCd As String                  '事業所コード 
        Public Jogai_All0 As Boolean            '金額がすべてゼロを除外する

        ''' <summary>
        ''' Resets every field before a new search, so values from an earlier search do not carry
        ''' over as hidden filters.
        ''' </summary>
        Public Sub Initialize()

            Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd

            YoteiYmdFr = ""
            YoteiYmdTo = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            NyukinGrpKbn = ""
            ShowAddNykDen = False
            NykYmd = ""
            SimeYmd = ""
            TokBnrCd1 = ""
            TokTanCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            ' The office filter is preset to the login office only when gunyKNSK_INIT_JIGYOU is
            ' LoginJigyou; otherwise the office filter starts empty, which means no office
            ' condition.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If
            ' Defaults to True, so schedule rows whose KAISYU_KIN is zero are dropped unless the
            ' caller turns this off.
            Jogai_All0 = True

        End Sub
    End Structure

    ''' <summary>
    ''' 現金列添字
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum genmKinCol
        ''' <summary>
        ''' The members index the decTotal array in GetData, one slot per amount column in the same
        ''' order as the SELECT list, from KAISYU_KIN through SONOTA.
        ''' </summary>
        All = 0 '現金計
        Furikomi = 1 '振込
        Genkin
        Tegata
        Kogitte
        Koufuri
        Sonota
        ''' <summary>
        ''' decTotal is declared with bound ListEnd - 1, giving indices 0 to 6, which is seven
        ''' slots. A new payment column must be added before ListEnd so the array grows with it.
        ''' </summary>
        ListEnd '配列定義にのみ使用します
    End Enum

#End Region
    ''' <summary>
    ''' Shared buffer of WHERE conditions. SubMakeJokenSql clears and refills it on every call, and
    ''' SubMakeSql appends it straight after. Every condition ends in AND, so the company condition
    ''' written after it closes the chain.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, with PO_ErrMsg set. On success PO_ds holds one
    ''' table for the ungrouped layouts, or one table per sales rep in GRP_CD order for the layouts
    ''' grouped by rep. A grouped result with no rows leaves no tables, and so does an empty
    ''' ungrouped result.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New StringBuilder
        Dim decTotal(genmKinCol.ListEnd - 1) As Decimal

        ' Every early Exit Function and the Catch block leave this failure value in place; only
        ' the last step sets 0.
        GetData = -255

        Try
            PO_ErrMsg = ""

            sbSql.Append(SubMakeSql(PO_ErrMsg))
            If PO_ErrMsg <> "" Then
                Exit Function
            End If

            ' A negative result from ExecuteAdapter is treated as a read failure. The loaded table
            ' is named 回収予定表, and that name feeds the subtotal label further down.
            If gcnnMain.ExecuteAdapter(sbSql.ToString, PO_ds, "回収予定表") < 0 Then
                PO_ErrMsg = "回収予定表データの読み込みに失敗しました"
                Exit Function
            End If

            ' Only the four rep layouts, where GRP_CD holds the rep code, are split into tables.
            If m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskCd Or
             m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskCd_YoteiYmd Or
              m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskKm Or
               m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskKm_YoteiYmd Then

                ' A sentinel value that is not expected to match any real GRP_CD, so the first row
                ' always opens a new group.
                Dim letrSave As String = "＆＆＆＆＆＆＆＆＆＆"
                Dim lstr営担名 As String = ""

                ' The split depends on ORDER BY starting with TK.EIG_TNT_CD, so that rows of one
                ' rep are contiguous. If that ordering changed, one rep could end up in several
                ' tables.
                For ii As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1

                    If letrSave <> CStr(PO_ds.Tables(0).Rows(ii)("GRP_CD")) Then

                        ' Clone copies only the schema, so each group table has the same columns
                        ' as the query result. The positional Rows.Add calls below depend on that.
                        Dim letb As DataTable = PO_ds.Tables(0).Clone
                        letrSave = CStr(PO_ds.Tables(0).Rows(ii)("GRP_CD"))

                        lstr営担名 = CStr(PO_ds.Tables(0).Rows(ii)("GRP_RM"))

                        ' Consumes every row of the current group, moving the shared loop counter
                        ' ii forward.
                        Do While letrSave = CStr(PO_ds.Tables(0).Rows(ii)("GRP_CD"))

                            letb.ImportRow(PO_ds.Tables(0).Rows(ii))
                            ii = ii + 1
                            ' Exit at the end of the table; at this point ii equals Rows.Count.
                            If ii >= PO_ds.Tables(0).Rows.Count Then Exit Do

                        Loop
                        ' The rep name from GRP_RM becomes the table name, which later appears in
                        ' the subtotal label as ＊name計＊.
                        letb.TableName = lstr営担名
                        PO_ds.Tables.Add(letb)
                        ' Steps back one row because Next adds one. For example, if a group covers
                        ' rows 0 to 2, the inner loop leaves ii at 3, this sets it to 2, and Next
                        ' resumes at row 3, the first row of the next rep.
                        ii = ii - 1

                    End If

                Next
                ' Removes the combined query table. What remains are the group tables in rep
                ' order, starting at index 0.
                PO_ds.Tables.RemoveAt(0)

            End If

            ' Adds a subtotal row to each table: the single ungrouped table, or each rep's table.
            For ii As Integer = 0 To PO_ds.Tables.Count - 1
                Dim drwTmp As DataTable = PO_ds.Tables(ii)

                ' The totals are reset per table, so each subtotal covers only that table's rows.
                decTotal(genmKinCol.All) = 0
                decTotal(genmKinCol.Furikomi) = 0
                decTotal(genmKinCol.Genkin) = 0
                decTotal(genmKinCol.Tegata) = 0
                decTotal(genmKinCol.Kogitte) = 0
                decTotal(genmKinCol.Koufuri) = 0
                decTotal(genmKinCol.Sonota) = 0

                For jj As Integer = 0 To drwTmp.Rows.Count - 1
                    decTotal(genmKinCol.All) += CDec(drwTmp.Rows(jj)("KAISYU_KIN"))
                    decTotal(genmKinCol.Furikomi) += CDec(drwTmp.Rows(jj)("FURIKOMI"))
                    decTotal(genmKinCol.Genkin) += CDec(drwTmp.Rows(jj)("GENKIN"))
                    decTotal(genmKinCol.Tegata) += CDec(drwTmp.Rows(jj)("TEGATA"))
                    decTotal(genmKinCol.Kogitte) += CDec(drwTmp.Rows(jj)("KOGITTE"))
                    decTotal(genmKinCol.Koufuri) += CDec(drwTmp.Rows(jj)("KOUFURI"))
                    decTotal(genmKinCol.Sonota) += CDec(drwTmp.Rows(jj)("SONOTA"))
                    ' The stored date values are rewritten in place for display. In each layout
                    ' one of KAISYU_YMD1 and KAISYU_YMD2 is the empty string selected by the SQL.
                    drwTmp.Rows(jj)("KAISYU_YMD1") = Com06_DayFmt(Com06_99toDD(CStr(drwTmp.Rows(jj)("KAISYU_YMD1"))))
                    drwTmp.Rows(jj)("KAISYU_YMD2") = Com06_DayFmt(Com06_99toDD(CStr(drwTmp.Rows(jj)("KAISYU_YMD2"))))
                    drwTmp.Rows(jj)("SIME_YMD") = Com06_DayFmt(Com06_99toDD(CStr(drwTmp.Rows(jj)("SIME_YMD"))))
                Next
                ' Empty tables get no subtotal row.
                If drwTmp.Rows.Count <> 0 Then
                    ' The values are positional and follow the SELECT order: GRP_CD, GRP_RM,
                    ' KAISYU_YMD1, SEQSK_CD, SEQSK_RM, KAISYU_YMD2, the seven amounts, then
                    ' SIME_YMD. The label goes into SEQSK_CD, and the columns after SIME_YMD keep
                    ' their defaults. Any change to the SELECT list must be mirrored here.
                    drwTmp.Rows.Add(CStr(drwTmp.Rows(0)("GRP_CD")), CStr(drwTmp.Rows(0)("GRP_RM")), "", "＊" & drwTmp.TableName & "計＊", "", "",
                                    decTotal(genmKinCol.All),
                                    decTotal(genmKinCol.Furikomi),
                                    decTotal(genmKinCol.Genkin),
                                    decTotal(genmKinCol.Tegata),
                                    decTotal(genmKinCol.Kogitte),
                                    decTotal(genmKinCol.Koufuri),
                                    decTotal(genmKinCol.Sonota), "")
                End If

            Next

            ' In the ungrouped layouts the subtotal just added is already the grand total, so it
            ' is only relabelled.
            If m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd Or
             m_Joken.Tyohyo = TyohyoSyu.SeqskCd_YoteiYmd Or
              m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskKm Or
               m_Joken.Tyohyo = TyohyoSyu.SeqskKm_YoteiYmd Then

                ' An empty result leaves the DataSet with no tables.
                If PO_ds.Tables(0).Rows.Count = 0 Then
                    PO_ds.Tables.RemoveAt(0)
                Else
                    ' Overwrites the label ＊回収予定表計＊, which came from the table name, with the
                    ' company-wide label built from gstrKaiRyk.
                    PO_ds.Tables(0).Rows(PO_ds.Tables(0).Rows.Count - 1)("SEQSK_CD") = "＊" & gstrKaiRyk & "計＊"
                End If
            Else

                ' For rep layouts, the grand total is the sum of each table's last row, which is
                ' that rep's subtotal row added above.
                decTotal(genmKinCol.All) = 0
                decTotal(genmKinCol.Furikomi) = 0
                decTotal(genmKinCol.Genkin) = 0
                decTotal(genmKinCol.Tegata) = 0
                decTotal(genmKinCol.Kogitte) = 0
                decTotal(genmKinCol.Koufuri) = 0
                decTotal(genmKinCol.Sonota) = 0

                For ii As Integer = 0 To PO_ds.Tables.Count - 1
                    Dim drwTmp As DataTable = PO_ds.Tables(ii)

                    If drwTmp.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(ii)
                    Else
                        decTotal(genmKinCol.All) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("KAISYU_KIN"))
                        decTotal(genmKinCol.Furikomi) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("FURIKOMI"))
                        decTotal(genmKinCol.Genkin) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("GENKIN"))
                        decTotal(genmKinCol.Tegata) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("TEGATA"))
                        decTotal(genmKinCol.Kogitte) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("KOGITTE"))
                        decTotal(genmKinCol.Koufuri) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("KOUFURI"))
                        decTotal(genmKinCol.Sonota) += CDec(drwTmp.Rows(drwTmp.Rows.Count - 1)("SONOTA"))

                    End If
                    ' The grand total row goes only into the last table, below its subtotal. For
                    ' example, two reps with subtotals 100 and 250 give a final row of 350
                    ' labelled ＊gstrKaiRyk計＊. It reuses GRP_CD and GRP_RM from that table's first
                    ' row.
                    If ii = PO_ds.Tables.Count - 1 Then
                        drwTmp.Rows.Add(CStr(drwTmp.Rows(0)("GRP_CD")), CStr(drwTmp.Rows(0)("GRP_RM")), "", "＊" & gstrKaiRyk & "計＊", "", "",
                                        decTotal(genmKinCol.All),
                                        decTotal(genmKinCol.Furikomi),
                                        decTotal(genmKinCol.Genkin),
                                        decTotal(genmKinCol.Tegata),
                                        decTotal(genmKinCol.Kogitte),
                                        decTotal(genmKinCol.Koufuri),
                                        decTotal(genmKinCol.Sonota), "")
                    End If
                Next

            End If

            ' Deposit marking runs only after all total rows exist, because Set_AddNykDen relies
            ' on the totals being the last row of each table.
            If m_Joken.ShowAddNykDen Then
                If Set_AddNykDen(PO_ds, PO_ErrMsg) <> 0 Then Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' Frame 0 is this method itself, so the message carries the exception text plus this
            ' type and method name.
            Dim trace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & trace.GetMethod().ReflectedType.ToString & vbCrLf & trace.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Builds the full query. Every layout selects the same column names in the same order, so the
    ''' DataTable schema never varies. The collection date goes into KAISYU_YMD1 for date-first
    ''' layouts and into KAISYU_YMD2 for customer-first layouts, with the other left empty. The
    ''' return value of SubMakeJokenSql is not checked here.
    ''' </summary>
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String

        Dim sbSql As New StringBuilder

        sbSql.Length = 0

        sbSql.AppendLine("SELECT ")
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.YoteiYmd_SeqskCd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskCd_YoteiYmd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd
                ' GRP_CD carries the rep code, which GetData uses to split tables. ISNULL keeps
                ' GRP_RM a string when the LEFT JOIN finds no rep, because GetData converts it
                ' with CStr.
                sbSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd
                sbSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

            ' The kana layouts select exactly the same columns as the code layouts; they differ
            ' only in GROUP BY and ORDER BY.
            Case TyohyoSyu.YoteiYmd_SeqskKm
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskKm_YoteiYmd
                sbSql.AppendLine(" '' AS GRP_CD, ")
                sbSql.AppendLine(" '' AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                sbSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd
                sbSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                sbSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                sbSql.AppendLine(" '' AS KAISYU_YMD1, ")
                sbSql.AppendLine(" YOT.SEQSK_CD, ")
                sbSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                sbSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

        End Select
        ' The amount is split by KAISYU_SYU_FL: flags 1 to 5 go to their own columns, and anything
        ' below 1 or above 5 goes to SONOTA. For example, a row with flag 2 and 500 plus a row
        ' with flag 7 and 300 give KAISYU_KIN 800, GENKIN 500 and SONOTA 300. A NULL flag matches
        ' no CASE branch, so it counts only in KAISYU_KIN.
        sbSql.AppendLine(" SUM(YOT.KAISYU_KIN) AS KAISYU_KIN, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 1 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS FURIKOMI, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 2 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS GENKIN, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 3 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS TEGATA, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 4 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOGITTE, ")
        sbSql.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 5 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOUFURI, ")
        sbSql.AppendLine(" SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & 1 & " THEN YOT.KAISYU_KIN WHEN YOT.KAISYU_SYU_FL > " & 5 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS SONOTA, ")
        sbSql.AppendLine(" YOT.SIME_YMD AS SIME_YMD ")
        ' Placeholder column filled with 済 or 済※ by Set_AddNykDen; it stays empty when that step
        ' does not run.
        sbSql.AppendLine(" , '' AS NYK_SUMI ")   '入金済かどうか
        sbSql.AppendLine(" , 0 AS ADD_NYK_DEN ")   '追加入金伝票明細数

        sbSql.AppendLine("FROM ")
        '#3428 ﾃﾞｰﾀ消去による変更
        sbSql.AppendLine(" R13_KAISYU_YOTEI AS YOT ")
        ' The INNER JOIN drops schedule rows that have no customer master record. The LEFT JOIN to
        ' the rep master keeps rows whose rep is not found.
        sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = YOT.KAISYA_CD ")
        sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sbSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")
        sbSql.AppendLine("WHERE ")

        ' Must run before m_JokenSql is appended, because the buffer is rebuilt from the current
        ' m_Joken on each call.
        SubMakeJokenSql(PO_ErrMsg)

        sbSql.Append(m_JokenSql)

        ' Always the last condition, so it completes the trailing AND left by the optional
        ' conditions. With no optional conditions it is the only one.
        sbSql.AppendLine(" YOT.KAISYA_CD = '" & gstrKaiCd & "' ")


        ' GROUP BY lists every non-aggregated selected column, plus TK.TOKSK_KM in the kana
        ' layouts so that column can be used in ORDER BY. Rep layouts order by TK.EIG_TNT_CD
        ' first, which the table split in GetData requires.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.YoteiYmd_SeqskCd
                sbSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY YOT.KAISYU_YMD, YOT.SEQSK_CD ")
            Case TyohyoSyu.SeqskCd_YoteiYmd
                sbSql.AppendLine("GROUP BY YOT.SEQSK_CD, YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY YOT.SEQSK_CD, YOT.KAISYU_YMD ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd
                sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD ")
            Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd
                sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.SEQSK_CD, YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.SEQSK_CD, YOT.KAISYU_YMD ")

            Case TyohyoSyu.YoteiYmd_SeqskKm
                sbSql.AppendLine("GROUP BY YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_KM, TK.TOKSK_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY YOT.KAISYU_YMD, TK.TOKSK_KM ")
            Case TyohyoSyu.SeqskKm_YoteiYmd
                sbSql.AppendLine("GROUP BY YOT.SEQSK_CD, TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY TK.TOKSK_KM, YOT.KAISYU_YMD ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_KM, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_KM ")
            Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd
                sbSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.SEQSK_CD, TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                sbSql.AppendLine("ORDER BY TK.EIG_TNT_CD, TK.TOKSK_KM, YOT.KAISYU_YMD ")

        End Select

        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' Clears m_JokenSql and appends one condition ending in AND for each non-empty field of
    ''' m_Joken. It always returns 0 and never writes PO_ErrMsg.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        m_JokenSql.Length = 0

        Dim sbJoken As New StringBuilder

        SubMakeJokenSql = -255

        With m_Joken

            ' The date bounds are inclusive and are passed through Com06_DDto99 before being
            ' compared with the stored KAISYU_YMD.
            If .YoteiYmdFr <> "" Then
            m_JokenSql.Append(" YOT.KAISYU_YMD >= '" & Com06_DDto99(.YoteiYmdFr) & "' AND")
            End If
            If .YoteiYmdTo <> "" Then
            m_JokenSql.Append(" YOT.KAISYU_YMD <= '" & Com06_DDto99(.YoteiYmdTo) & "' AND")
            End If
            ' Code values are passed through Com06_ForSql before being placed in quotes.
            If .SeqskCdFr <> "" Then
            m_JokenSql.Append(" YOT.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
            m_JokenSql.Append(" YOT.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If

            '入金ｸﾞﾙｰﾌﾟ区分
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & Com06_ForSql(.NyukinGrpKbn, False) & "' AND")
            End If

            '締め日
            If .SimeYmd <> "" Then
                m_JokenSql.Append(" YOT.SIME_YMD = '" & Com06_DDto99(.SimeYmd) & "' AND")
            End If

            '得意先分類コード１
            If .TokBnrCd1 <> "" Then
            m_JokenSql.Append(" TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(.TokBnrCd1, False) & "' AND")
            End If

            '得意先担当者コード
            If .TokTanCd <> "" Then
                m_JokenSql.Append(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If

            '得意先区分１～５
            If .TokskKbn1 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If

            '事業所コード
            If .TokJigyouCd <> "" Then
                m_JokenSql.Append(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            '金額がすべてゼロを除外する
            If .Jogai_All0 = True Then
                ' This condition applies to individual schedule rows before SUM, so zero-amount
                ' lines are removed before grouping.
                m_JokenSql.Append(" YOT.KAISYU_KIN <> 0 AND ")
            End If

        End With

        SubMakeJokenSql = 0

    End Function

    ''' <summary>指定した入金伝票の情報を取得する</summary>
    Private Function GetD71_NYK_HD(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New StringBuilder

        GetD71_NYK_HD = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0

            sbSql.AppendLine("SELECT  ")
            sbSql.AppendLine("D71.DEN_YMD, D71.SEQSK_CD, SUM(D71.TOTAL_KIN) AS TOTAL_KIN, M32.TOKSK_RM ")
            sbSql.AppendLine("FROM D71_NYUKN_HD D71")
            sbSql.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            sbSql.AppendLine(" M32.TOKSK_CD = D71.SEQSK_CD AND ")
            sbSql.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "'")
            sbSql.AppendLine("WHERE ")

            With m_Joken
                If .YoteiYmdFr <> "" Then
                    sbSql.Append(" D71.DEN_YMD >= '" & .YoteiYmdFr & "' AND")
                End If
                If .YoteiYmdTo <> "" Then
                    sbSql.Append(" D71.DEN_YMD <= '" & .YoteiYmdTo & "' AND")
                End If
                If .SeqskCdFr <> "" Then
                    sbSql.Append(" D71.SEQSK_CD >= '" & .SeqskCdFr & "' AND")
                End If
                If .SeqskCdTo <> "" Then
                    sbSql.Append(" D71.SEQSK_CD <= '" & .SeqskCdTo & "' AND")
                End If

                '得意先分類コード１
                If .TokBnrCd1 <> "" Then
                    sbSql.Append(" M32.TOKSK_BNR_CD1 = '" & .TokBnrCd1 & "' AND")
                End If

                '得意先担当者コード
                If .TokTanCd <> "" Then
                    sbSql.Append(" M32.EIG_TNT_CD = '" & .TokTanCd & "' AND")
                End If

                '得意先区分１～５
                If .TokskKbn1 <> "" Then
                    sbSql.Append(" M32.TOKSK_KBN1 = '" & .TokskKbn1 & "' AND")
                End If
                If .TokskKbn2 <> "" Then
                    sbSql.Append(" M32.TOKSK_KBN2 = '" & .TokskKbn2 & "' AND")
                End If
                If .TokskKbn3 <> "" Then
                    sbSql.Append(" M32.TOKSK_KBN3 = '" & .TokskKbn3 & "' AND")
                End If
                If .TokskKbn4 <> "" Then
                    sbSql.Append(" M32.TOKSK_KBN4 = '" & .TokskKbn4 & "' AND")
                End If
                If .TokskKbn5 <> "" Then
                    sbSql.Append(" M32.TOKSK_KBN5 = '" & .TokskKbn5 & "' AND")
                End If

                '事業所コード
                If .TokJigyouCd <> "" Then
                    sbSql.Append(" M32.JIGYOU_CD = '" & .TokJigyouCd & "' AND")
                End If
            End With

            sbSql.AppendLine(" D71.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Grouping yields one row per slip date, sales destination and customer name, with
            ' slip totals added together.
            sbSql.AppendLine(" GROUP BY D71.DEN_YMD, D71.SEQSK_CD, M32.TOKSK_RM ")


            ' The result lands as the first table of the fresh DataSet passed in, which
            ' Set_AddNykDen reads as Tables(0).
            If gcnnMain.ExecuteAdapter(sbSql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入金ﾃﾞｰﾀの読み込みに失敗しました"
                Exit Function
            End If

            GetD71_NYK_HD = 0

        Catch ex As Exception
            Dim trace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & trace.GetMethod().ReflectedType.ToString & vbCrLf & trace.GetMethod().Name
        End Try

    End Function

    ''' <summary>指定した入金伝票を追加表示</summary>
    Public Function Set_AddNykDen(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Set_AddNykDen = -255

        Try
            PO_ErrMsg = ""

            'D71_NYUKN_HDから指定入金伝票を抽出
            Dim dtD71 As New DataTable
            Dim dtTmp As New DataTable
            Dim dsTmp As New DataSet
            ' A read failure returns -255 with the message set by GetD71_NYK_HD.
            If GetD71_NYK_HD(dsTmp, PO_ErrMsg) <> 0 Then Exit Function
            dtD71 = dsTmp.Tables(0)

            '結果テーブル追加
            For ii As Integer = 0 To PO_ds.Tables.Count - 1
                dtTmp = PO_ds.Tables(ii)
                ' Stops before the last row, which is the subtotal or total row. In the last table
                ' of a rep layout, the subtotal above the grand total is still visited, but its
                ' SEQSK_CD holds a label.
                For jj As Integer = 0 To dtTmp.Rows.Count - 2
                    Dim letrSeqskCD As String = dtTmp.Rows(jj)("SEQSK_CD").ToString
                    'まずは売上にセールス先コードがあれば
                    Dim letrD71() As DataRow = dtD71.Select("DEN_YMD ='" & m_Joken.NykYmd & "'" &
                                                             "AND SEQSK_CD ='" & letrSeqskCD & "'",
                                                             "DEN_YMD ASC")
                    ' Only the first match is used. The grouping in GetD71_NYK_HD normally leaves
                    ' one row per date and customer.
                    If letrD71.Length <> 0 Then
                        '入金金額と売上金額が等しい場合
                        If CDec(letrD71(0)("TOTAL_KIN")) = CDec(dtTmp.Rows(jj)("KAISYU_KIN")) Then
                            dtTmp.Rows(jj)("NYK_SUMI") = "済"
                        Else
                            dtTmp.Rows(jj)("NYK_SUMI") = "済※"
                        End If
                    End If
                Next
            Next

            Set_AddNykDen = 0

        Catch ex As Exception
            Dim trace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & trace.GetMethod().ReflectedType.ToString & vbCrLf & trace.GetMethod().Name
        End Try

    End Function

End Module
