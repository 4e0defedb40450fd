''' <summary>
''' Gathers the rows needed to print invoices for the billing-customer codes listed in m_dtPrintOn,
''' marks those customers as issued, and keeps this screen's print options in the shared DL18
''' settings store. GetData_Seiqsyo drives the read: it calls the customer-info, sales, contract and
''' optional deposit readers in that order, each filling a named table in m_dsSeq from SQL built for
''' the login company and the closing date. It then merges the sales and deposit rows into SeqskDen,
''' one row per distinct slip. The contract reader adds its rows to the SeqUriage table that the
''' sales reader has just rebuilt, so the two must run in that order. UpdateFl_SEIQ_FL and its
''' comma-list variant set SEIQ_FL inside one transaction, while ReadUnyo_Kyoyu and WriteUnyo_Kyoyu
''' move the Joken options to and from the settings keys.
''' </summary>
Module MDL_DL18_001
    ''' <summary>
    ''' Print conditions for the screen. The inji* flags, tokuisakiBetu, koSort, gokeiUriOnly,
    ''' FuyoFukumu, Jogai and the two decimal-zero fields are saved and reloaded through the DL18
    ''' settings keys. WriteUnyo_Kyoyu never writes back the remaining fields, such as the dates,
    ''' sort and code filters.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' The queries in this module take the closing date from
        ''' MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd, not from this field.
        ''' </summary>
        Public SimeYmd As String        '締日
        Public HakkoKbn As MDL_FK26_SEIQ.enmFk26HakkoKbn
        Public HakkoYmd As String       '発行日
        Public Sort As MDL_DL18_001.enmSort
        Public onlyPreSime As Boolean
        ''' <summary>
        ''' When True, every reader adds SQ.WR_USER_NAME &lt;&gt; '' and &lt;&gt; '9'. A NULL name
        ''' fails both tests under SQL comparison rules, so customers with no name stored are also
        ''' left out.
        ''' </summary>
        Public WRRenkeiOnly As Boolean
        Public injiKubunKisai As Boolean
        Public injiTaxInvoiceNo As Boolean
        ''' <summary>
        ''' Decides whether GetData_Seiqsyo runs the deposit query or leaves an empty SeqNyukin
        ''' table in its place.
        ''' </summary>
        Public injiNykMei As Boolean
        ''' <summary>
        ''' When True, the sales query also keeps lines with denku code '590', even if their denku
        ''' master does not pass the GENKAKE_FL test.
        ''' </summary>
        Public injiTekiyo As Boolean
        Public injiUriGokei As Boolean
        Public injiHakkoYmd As Boolean
        Public injiSeqskAdr As Boolean
        Public injiHinCd As Boolean
        Public injiHinNm2 As Boolean
        Public tokuisakiBetu As Boolean
        Public koSort As MDL_DL18_001.enmKoSort
        Public gokeiUriOnly As Boolean
        Public FuyoFukumu As Boolean
        Public Jogai As MDL_FK26_SEIQ.enmFk26Jogai
        ''' <summary>
        ''' Stored in the settings as the enum's integer value, so Space is saved as "2".
        ''' </summary>
        Public SurInjiDecZero As MDL_DL18_001.enmInjiDecimalZero
        Public TankaInjiDecZero As MDL_DL18_001.enmInjiDecimalZero
        Public NyukinGrpKbn As String
        Public SeqskCd As String

        Public TokskBnrCd1 As String
        Public TanCd As String
        Public JigyouCd As String
        ''' <summary>
        ''' Sets defaults first and then calls ReadUnyo_Kyoyu. That call writes to the shared
        ''' m_Joken rather than to Me, so the stored settings replace these defaults only when
        ''' Initialize runs on m_Joken itself. Assigning the defaults after the call would overwrite
        ''' what was just read.
        ''' </summary>
        Public Sub Initialize()
            Me.SimeYmd = ""
            Me.HakkoKbn = MDL_FK26_SEIQ.enmFk26HakkoKbn.Yet	'締前発行区分
            Me.HakkoYmd = ""	'発行日
            Me.Sort = MDL_DL18_001.enmSort.SeqskCd
            Me.onlyPreSime = True
            Me.WRRenkeiOnly = False
            Me.injiKubunKisai = False
            Me.injiTaxInvoiceNo = False
            Me.injiNykMei = False
            Me.injiTekiyo = False
            Me.injiUriGokei = False
            Me.injiHakkoYmd = False
            Me.injiSeqskAdr = False
            ' These two default to True, which matches ReadUnyo_Kyoyu: it treats any stored value
            ' other than "0", including an empty one, as True.
            Me.injiHinCd = True
            Me.injiHinNm2 = True
            Me.tokuisakiBetu = False
            Me.koSort = MDL_DL18_001.enmKoSort.TokskYmd
            Me.gokeiUriOnly = False
            Me.FuyoFukumu = False
            Me.Jogai = MDL_FK26_SEIQ.enmFk26Jogai.None
            Me.SurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Space
            Me.TankaInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Space
            ' The fields assigned below this call have no settings keys, so every Initialize
            ' resets them to empty whatever was stored.
            MDL_DL18_001.ReadUnyo_Kyoyu()
            Me.NyukinGrpKbn = ""
            Me.SeqskCd = ""
            Me.TokskBnrCd1 = ""
            Me.TanCd = ""
            ' The office code is pre-filled with the login office only when the system setting
            ' gunyKNSK_INIT_JIGYOU equals LoginJigyou; otherwise it starts empty.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = FK01.gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
        End Sub
    End Structure
    ''' <summary>
    ''' The numeric value is concatenated straight into the SQL, so Uriage produces "0 AS DATA_KBN"
    ''' and Nyukin produces "1 AS DATA_KBN". Sales and contract rows therefore carry 0, and deposit
    ''' rows carry 1.
    ''' </summary>
    Public Enum enmDataKbn
        Uriage
        Nyukin
    End Enum

    ''' <summary>
    ''' Nasi=0, Zero=1, Space=2. These integers are what the SUR_INJI_DEC_ZERO and
    ''' TANKA_INJI_DEC_ZERO keys hold.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi
        Zero
        Space
    End Enum
    Public Enum enmSort
        SeqskCd
        SeqskKm
    End Enum
    ''' <summary>
    ''' Saved under KO_SORT as its integer. On reading, an empty stored value maps back to TokskYmd
    ''' (0).
    ''' </summary>
    Public Enum enmKoSort
        TokskYmd
        YmdToksk
    End Enum
    ''' <summary>
    ''' The billing customers to process, read by their SEQSK_CD column in every reader and in
    ''' UpdateFl_SEIQ_FL, so it must be set before any of them runs. If it is empty, the readers
    ''' build IN (''), which matches only a blank code, and UpdateFl_SEIQ_FL commits without
    ''' updating anything.
    ''' </summary>
    Public m_dtPrintOn As DataTable
    ''' <summary>
    ''' After a successful GetData_Seiqsyo this shared set holds SeqInfo, SeqUriage, SeqNyukin and
    ''' SeqskDen. Each run replaces those tables by name.
    ''' </summary>
    Public m_dsSeq As New DataSet
    ''' <summary>
    ''' Refers to the same SeqskDen table object that is added to m_dsSeq, not to a separate copy.
    ''' </summary>
    Public m_dtSeqskDen As DataTable
    Public m_dtGokeiSeq As DataTable

    ''' <summary>
    ''' Returns 0 on success. On any reader failure, exception or cancel it returns -255 and leaves
    ''' the reason in PO_ErrMsg.
    ''' </summary>
    Public Function GetData_Seiqsyo(ByRef PO_ErrMsg As String) As Integer
        'Uriage.Nyukin.Keiyaku
        Dim rtn As Integer = -255
        Dim i As Integer
        Try
            PO_ErrMsg = ""
            ' Four CountUp(0) calls follow, one after each stage. After each one, DoEvents lets
            ' the progress form process a Cancel click, which ends the run with -255 and the
            ' cancelled message.
            MDL_DL18_Main.m_frmSyori.SetBarValue(4, 0, 0)
            ' Each reader sets its own PO_ErrMsg before returning a negative value. This method
            ' passes that message up unchanged.
            If GetData_Seiqsyo_SeqInfo(PO_ErrMsg) < 0 Then GoTo ExitPath
            MDL_DL18_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_DL18_Main.m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If
            ' Sales must be read before contracts. The sales reader rebuilds SeqUriage, and the
            ' contract reader then adds its rows to that same table without removing it first.
            If GetData_Seiqsyo_Uriage(PO_ErrMsg) < 0 Then GoTo ExitPath
            If GetData_Seiqsyo_Keiyaku(PO_ErrMsg) < 0 Then GoTo ExitPath
            MDL_DL18_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_DL18_Main.m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If
            If MDL_DL18_Main.m_Joken.injiNykMei = True Then
                If GetData_Seiqsyo_Nyukin(PO_ErrMsg) < 0 Then GoTo ExitPath
            Else
                ' Without deposit printing, SeqNyukin is replaced by an empty table that has no
                ' columns. Later code therefore finds the table present but with zero rows, and
                ' the merge loop below stops before it reaches this table.
                Try
                    m_dsSeq.Tables.Remove("SeqNyukin")
                Catch ex As Exception
                End Try
                m_dsSeq.Tables.Add(New DataTable("SeqNyukin"))
            End If
            MDL_DL18_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_DL18_Main.m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            ' The merged slip list: one row per distinct slip, with sales and contract rows first
            ' and deposit rows after them, keyed by data kind, slip class, customers and slip
            ' number.
            Dim dtSeqskDen As New DataTable
            dtSeqskDen.TableName = "SeqskDen"
            dtSeqskDen.Columns.Add("DATA_KBN", GetType(Decimal))
            dtSeqskDen.Columns.Add("DEN_BNR_CD", GetType(String))
            dtSeqskDen.Columns.Add("SEQSK_CD", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_CD", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_NM1", GetType(String))
            dtSeqskDen.Columns.Add("TOKSK_NM2", GetType(String))
            dtSeqskDen.Columns.Add("DATA_NO", GetType(Decimal))
            dtSeqskDen.Columns.Add("DEN_YMD", GetType(String))
            dtSeqskDen.Columns.Add("DEN_NO", GetType(Decimal))
            Dim dtDistinct As DataTable
            ' Pass 0 reads SeqUriage and pass 1 reads SeqNyukin. ToTable(True, …) keeps one row
            ' per distinct combination of the nine columns, so line detail collapses. A sales slip
            ' with LINE_NO 1, 2 and 3 and identical header values yields one row. A contract read
            ' in both contract passes also yields one row, because LINE_NO and the item columns
            ' are not among the nine.
            For i = 0 To 1
                Dim dwTable As DataView
                If i = 0 Then
                    dwTable = m_dsSeq.Tables("SeqUriage").DefaultView
                    dtDistinct = dwTable.ToTable(True, "DATA_KBN", "DEN_BNR_CD", "SEQSK_CD", "TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "DATA_NO", "DEN_YMD", "DEN_NO")
                Else
                    ' An empty deposit table ends the loop, whether the query found nothing or
                    ' injiNykMei was False. The placeholder table has none of the named columns,
                    ' so calling ToTable on it would throw.
                    If m_dsSeq.Tables("SeqNyukin").Rows.Count = 0 Then Exit For
                    dwTable = m_dsSeq.Tables("SeqNyukin").DefaultView
                    dtDistinct = dwTable.ToTable(True, "DATA_KBN", "DEN_BNR_CD", "SEQSK_CD", "TOKSK_CD", "TOKSK_NM1", "TOKSK_NM2", "DATA_NO", "DEN_YMD", "DEN_NO")
                End If
                For j As Integer = 0 To dtDistinct.Rows.Count - 1
                    Dim dwr As DataRow = dtSeqskDen.NewRow
                    ' Values are copied column by column into the typed columns of dtSeqskDen.
                    ' DATA_KBN, DATA_NO and DEN_NO are stored there as Decimal.
                    dwr.Item("DATA_KBN") = dtDistinct.Rows(j).Item("DATA_KBN")
                    dwr.Item("DEN_BNR_CD") = dtDistinct.Rows(j).Item("DEN_BNR_CD")
                    dwr.Item("SEQSK_CD") = dtDistinct.Rows(j).Item("SEQSK_CD")
                    dwr.Item("TOKSK_CD") = dtDistinct.Rows(j).Item("TOKSK_CD")
                    dwr.Item("TOKSK_NM1") = dtDistinct.Rows(j).Item("TOKSK_NM1")
                    dwr.Item("TOKSK_NM2") = dtDistinct.Rows(j).Item("TOKSK_NM2")
                    dwr.Item("DATA_NO") = dtDistinct.Rows(j).Item("DATA_NO")
                    dwr.Item("DEN_YMD") = dtDistinct.Rows(j).Item("DEN_YMD")
                    dwr.Item("DEN_NO") = dtDistinct.Rows(j).Item("DEN_NO")
                    dtSeqskDen.Rows.Add(dwr)
                Next
            Next
            ' Removing an earlier SeqskDen before Add avoids a duplicate-name error in the
            ' collection. Remove throws when no such table exists, which is why the Catch is
            ' empty.
            Try
                m_dsSeq.Tables.Remove("SeqskDen")
            Catch ex As Exception

            End Try
            m_dsSeq.Tables.Add(dtSeqskDen)
            m_dtSeqskDen = dtSeqskDen

            MDL_DL18_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_DL18_Main.m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If
            rtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message is the exception
            ' text followed by this module's type name and this method's name.
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Produces one row per selected billing customer, ordered by code, in table SeqInfo. Each row
    ''' joins the customer master with the company, bank account, sales rep and office details, and
    ''' IsNull turns a missing optional match into ''.
    ''' </summary>
    Private Function GetData_Seiqsyo_SeqInfo(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SQ.TOKSK_CD AS SEQSK_CD, ")
            strSQL.AppendLine(" SQ.TOKSK_NM1 AS SEQSK_NM1, ")
            strSQL.AppendLine(" SQ.TOKSK_NM2 AS SEQSK_NM2, ")
            strSQL.AppendLine(" SQ.TOKSK_RM AS SEQSK_RM, ")
            strSQL.AppendLine(" SQ.KEISYO_NM AS SEQSK_KEISYO_NM, ")
            strSQL.AppendLine(" SQ.POST_NO AS SEQSK_POST_NO, ")
            strSQL.AppendLine(" SQ.ADR1 AS SEQSK_ADR1, ")
            strSQL.AppendLine(" SQ.ADR2 AS SEQSK_ADR2, ")
            strSQL.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            strSQL.AppendLine(" CO.KAISYA_KM AS KAISYA_KM, ")
            strSQL.AppendLine(" CO.POST_NO AS KAISYA_POST_NO, ")
            strSQL.AppendLine(" CO.ADR1 AS KAISYA_ADR1, ")
            strSQL.AppendLine(" CO.ADR2 AS KAISYA_ADR2, ")
            strSQL.AppendLine(" CO.TELNO AS KAISYA_TELNO, ")
            strSQL.AppendLine(" CO.FAXNO AS KAISYA_FAXNO, ")
            strSQL.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI4, '') AS PRINT_MOJI4, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI5, '') AS PRINT_MOJI5, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NO, '') AS KOZA_NO, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_SYU, '') AS KOZA_SYU, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_CD, '') AS KOZA_CD, ")
            strSQL.AppendLine(" IsNull(KZ.BANK_CD, '') AS BANK_CD, ")
            strSQL.AppendLine(" IsNull(KZ.BANK_KM, '') AS BANK_KM, ")
            strSQL.AppendLine(" IsNull(KZ.SITEN_CD, '') AS SITEN_CD, ")
            strSQL.AppendLine(" IsNull(KZ.SITEN_KM, '') AS SITEN_KM, ")
            strSQL.AppendLine(" IsNull(KZ.KANAMEIGI, '') AS KANAMEIGI, ")
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M32_TOKSK AS SQ ")
            ' Every join is also restricted to the login company code, so master rows of other
            ' companies never match.
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = SQ.KOZA_CD AND KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The company table is matched on company code only and has no link to SQ, so each
            ' customer row gets the company columns. If no company row exists for gstrKaiCd, this
            ' inner join returns no customers at all.
            strSQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = SQ.EIG_TNT_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = SQ.JIGYOU_CD AND JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            Dim where As String = ""
            ' Builds the body of the IN list. Single quotes inside a code are doubled so each code
            ' stays inside its SQL string literal. For example, codes A01 and B'2 give A01','B''2,
            ' which the next step wraps as IN ('A01','B''2').
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    where = Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    where = where & "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (SQ.TOKSK_CD IN ('" & where & "')) AND  ")
            If m_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" SQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY SQ.TOKSK_CD ASC ")
            ' Drops the previous SeqInfo so that the fill starts from a new table. If the table is
            ' absent, Remove throws, and that exception is ignored.
            Try
                m_dsSeq.Tables.Remove("SeqInfo")
            Catch ex As Exception
            End Try
            ' This reader treats any result other than Ok as a failure. The sales, contract and
            ' deposit readers treat only negative results as failures.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqInfo") <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "請求先情報等のデータ読み込みに失敗しました"
                GoTo ExitPath
            End If
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Reads sales detail lines, header D11 joined to body D12, for the selected customers and the
    ''' closing date into a rebuilt SeqUriage, tagged DATA_KBN 0 and DEN_BNR_CD '5'. TK supplies the
    ''' sold-to customer's address, NN the delivery honorific, INS the customer-specific item code
    ''' and names, and JB the order line number.
    ''' </summary>
    Private Function GetData_Seiqsyo_Uriage(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            ' Joining an enum to a string with & yields its numeric text, so this appends "0 AS
            ' DATA_KBN, ".
            strSQL.AppendLine(enmDataKbn.Uriage & " AS DATA_KBN, ")
            strSQL.AppendLine(" '5' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" B.LINE_NO, ")

            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")

            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM2, ")
            strSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO, ")
            strSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            strSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            strSQL.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            strSQL.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            strSQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            strSQL.AppendLine(" H.TEKI_NM1, ")
            strSQL.AppendLine(" H.TEKI_NM2, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" H.BUSYO_NM, ")
            strSQL.AppendLine(" H.KENMEI, ")

            strSQL.AppendLine(" B.JYU_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.KAZEI_CD, ")
            strSQL.AppendLine(" B.ZEIRIT, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(JB.LINE_NO, '') AS JYU_LINE_NO, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' SQ is joined so that the WR filter can test the billing customer's WR_USER_NAME.
            ' Because it is an inner join, a slip whose billing code has no master row is dropped
            ' even when that filter is off.
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = 1 ")
            strSQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            Dim where As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    where = Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    where = where & "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & where & "')) AND  ")
            If m_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            ' Only slips with KEIJO_FL = 1 are read.
            strSQL.AppendLine(" H.KEIJO_FL = 1 AND ")
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd) & "' AND ")
            ' DN is a left join, but testing DN.GENKAKE_FL = 1 in WHERE drops lines whose denku
            ' has no master row, because the column is then NULL. With injiTekiyo on, '590' lines
            ' are kept regardless, while '591' lines are always excluded.
            If m_Joken.injiTekiyo = True Then
                strSQL.AppendLine(" (DN.GENKAKE_FL = 1 OR B.DENKU_CD = '590') AND ")
            Else
                strSQL.AppendLine(" DN.GENKAKE_FL = 1 AND ")
            End If
            strSQL.AppendLine(" B.DENKU_CD <> '591' AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            ' Within one date, higher DATA_NO comes first, then lines in ascending order.
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")
            Try
                m_dsSeq.Tables.Remove("SeqUriage")
            Catch ex As Exception
            End Try
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqUriage") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                GoTo ExitPath
            End If
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Adds contract headers from D45 to SeqUriage in the same column layout as sales lines, as
    ''' DATA_KBN 0 and DEN_BNR_CD 'H'. KYK_YMD and KYK_NO are aliased as DEN_YMD and DEN_NO, JYU_NO
    ''' and BIKOU are blank, and JYU_LINE_NO is 0.
    ''' </summary>
    Private Function GetData_Seiqsyo_Keiyaku(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            '契約（部紙以外）を取得
            Dim kaiIn As Integer
            ' Runs two passes. Pass 0 reads each matching contract as one item line with LINE_NO
            ' 1. Pass 1 reads only contracts with TAX_PROC_FL '1' and adds a separate tax line,
            ' whose LINE_NO comes from gunyTAX_LAST_LINE_NO and HIN_CD from gunyZEI_CD, with every
            ' amount 0 except IKKATUZEI.
            For kaiIn = 0 To 1
                ' Clearing the builder at the top of each pass stops pass 1 from appending its SQL
                ' to the text of pass 0.
                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" H.SEQSK_CD, ")
                strSQL.AppendLine(enmDataKbn.Uriage & " AS DATA_KBN, ")
                strSQL.AppendLine(" 'H' AS DEN_BNR_CD, ")
                strSQL.AppendLine(" H.KYK_YMD AS DEN_YMD, ")
                strSQL.AppendLine(" H.KYK_NO AS DEN_NO, ")
                strSQL.AppendLine(" H.DATA_NO, ")
                If kaiIn = 0 Then
                    strSQL.AppendLine(" 1 AS LINE_NO, ")
                Else
                    strSQL.AppendLine(FK01.gunyTAX_LAST_LINE_NO & "  AS LINE_NO, ")
                End If

                strSQL.AppendLine(" H.TOKSK_CD, ")
                strSQL.AppendLine(" H.TOKSK_NM1, ")
                strSQL.AppendLine(" H.TOKSK_NM2, ")
                strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
                strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
                strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
                strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")

                strSQL.AppendLine(" H.NOUNYU_NM1, ")
                strSQL.AppendLine(" H.NOUNYU_NM2, ")
                strSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO, ")
                strSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
                strSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
                strSQL.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
                strSQL.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
                strSQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
                strSQL.AppendLine(" H.TEKI_NM1, ")
                strSQL.AppendLine(" H.TEKI_NM2, ")
                strSQL.AppendLine(" H.TAX_PROC_FL, ")
                strSQL.AppendLine(" H.BUSYO_NM, ")
                strSQL.AppendLine(" H.KENMEI, ")

                strSQL.AppendLine(" '' AS JYU_NO, ")
                strSQL.AppendLine(" H.DENKU_CD, ")
                If kaiIn = 0 Then
                    strSQL.AppendLine(" H.HIN_CD, ")
                    strSQL.AppendLine(" H.HIN_NM1, ")
                    strSQL.AppendLine(" H.KIKAKU, ")
                Else
                    strSQL.AppendLine(" '" & FK01.gunyZEI_CD & "' AS HIN_CD, ")
                    strSQL.AppendLine(" '' AS HIN_NM1, ")
                    strSQL.AppendLine(" '' AS KIKAKU, ")
                End If
                If kaiIn = 0 Then
                    strSQL.AppendLine(" H.SUR, ")
                    strSQL.AppendLine(" H.TANI_NM, ")
                    strSQL.AppendLine(" H.TANKA, ")
                    strSQL.AppendLine(" H.KIN, ")
                    strSQL.AppendLine(" H.ZEIOFF, ")
                    ' In pass 0, ZEI always takes the header's IKKATUZEI, and the CASE yields 0
                    ' when TAX_PROC_FL is '1'. For example, a contract with IKKATUZEI 800 and flag
                    ' '1' gives a pass-0 row with ZEI 800 and a CASE value of 0, plus a pass-1 row
                    ' with ZEI 0 and IKKATUZEI 800. With any other flag only the pass-0 row
                    ' exists.
                    strSQL.AppendLine(" H.IKKATUZEI AS ZEI, ")
                    strSQL.AppendLine(" (CASE WHEN H.TAX_PROC_FL = '1' THEN 0 ELSE H.IKKATUZEI END) AS IKKATUZEI, ")
                    strSQL.AppendLine(" H.IKKATUZEI, ")
                Else
                    strSQL.AppendLine(" 0 AS SUR, ")
                    strSQL.AppendLine(" '' AS TANI_NM, ")
                    strSQL.AppendLine(" 0 AS TANKA, ")
                    strSQL.AppendLine(" 0 AS KIN, ")
                    strSQL.AppendLine(" 0 AS ZEIOFF, ")
                    strSQL.AppendLine(" 0 AS ZEI, ")
                    strSQL.AppendLine(" H.IKKATUZEI, ")
                End If

                strSQL.AppendLine(" '' AS BIKOU, ")
                strSQL.AppendLine(" H.KAZEI_CD, ")
                strSQL.AppendLine(" H.ZEIRIT, ")
                strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
                strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
                strSQL.AppendLine(" 0 AS JYU_LINE_NO, ")
                strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
                strSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
                strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
                strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
                strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine(" D45_KYK_HD AS H ")
                strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = H.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                ' The tax-class join uses ZEIBUN = 1, the same as in the sales query.
                strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = H.KAZEI_CD AND ZE.ZEIBUN = 1 ")
                strSQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = H.HIN_CD AND INS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                strSQL.AppendLine("WHERE ")
                Dim where As String = ""
                ' The IN list is rebuilt on every pass from the same m_dtPrintOn rows, with single
                ' quotes doubled.
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    If i = 0 Then
                        where = Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                    Else
                        where = where & "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                    End If
                Next
                strSQL.AppendLine(" (H.SEQSK_CD IN ('" & where & "')) AND  ")
                If m_Joken.WRRenkeiOnly = True Then
                    strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                    strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
                End If
                ' A contract must have a non-empty KYK_YMD, KYK_URI_TYPE_FL = 1 and the given
                ' closing date. Unlike sales and deposits, no denku flag is tested here.
                strSQL.AppendLine(" H.KYK_YMD <> '' AND ")
                strSQL.AppendLine(" H.KYK_URI_TYPE_FL = 1 AND ")
                strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd) & "' AND ")
                ' Pass 1 is limited to contracts whose tax is handled as a separate line.
                If kaiIn <> 0 Then
                    strSQL.AppendLine(" H.TAX_PROC_FL = '1' AND ")
                End If
                strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine(" ORDER BY ")
                strSQL.AppendLine(" H.KYK_YMD ASC, H.DATA_NO DESC ")
                ' Fills "SeqUriage" without the Remove that the other readers do first, so it
                ' relies on GetData_Seiqsyo_Uriage having just rebuilt that table. A failure in
                ' either pass returns -255, and nothing here undoes rows taken in an earlier pass.
                If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqUriage") < 0 Then
                    PO_ErrMsg = "契約データの読み込みに失敗しました"
                    GoTo ExitPath
                End If
            Next
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Reads deposit lines, header D71 joined to body D72, into a rebuilt SeqNyukin, tagged
    ''' DATA_KBN 1 and DEN_BNR_CD '6'. Unlike sales, the customer names come from the master TK
    ''' rather than the header, no KEIJO_FL test applies, and the account name comes from KZ through
    ''' each line's KOZA_CD.
    ''' </summary>
    Private Function GetData_Seiqsyo_Nyukin(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            ' This appends "1 AS DATA_KBN, ", which GetData_Seiqsyo carries into SeqskDen for
            ' deposit slips.
            strSQL.AppendLine(enmDataKbn.Nyukin & " AS DATA_KBN, ")
            strSQL.AppendLine(" '6' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" B.LINE_NO, ")

            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_NM1, ")
            strSQL.AppendLine(" TK.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" TK.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.KOZA_CD, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            Dim where As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    where = Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                Else
                    where = where & "','" & Replace(CStr(m_dtPrintOn.Rows(i).Item("SEQSK_CD")), "'", "''")
                End If
            Next
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & where & "')) AND  ")
            If m_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd) & "' AND ")
            ' The same GENKAKE_FL rule as for sales applies: a line whose denku has no master row
            ' or another flag value is dropped. No code exception exists here.
            strSQL.AppendLine(" DN.GENKAKE_FL = 1 AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            ' The sort matches the sales query, so both tables list slips by date, newest DATA_NO
            ' first, then by line.
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ")
            Try
                m_dsSeq.Tables.Remove("SeqNyukin")
            Catch ex As Exception
            End Try
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsSeq, "SeqNyukin") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                GoTo ExitPath
            End If
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Sets SEIQ_FL = 1 in the customer master for each code in m_dtPrintOn, all inside one
    ''' transaction. It returns 0 only after Commit; on any failure it returns -255 with a message,
    ''' and Finally rolls back.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim stb As New System.Text.StringBuilder
        Dim cERR As Com01Def.Com01Err
        Dim bolTran As Boolean = False
        Try
            PO_ErrMsg = ""
            ' bolTran records that a transaction is open, so Finally rolls back only a transaction
            ' that was actually begun.
            cERR = FK01.gcnnMain.BeginTrans
            If cERR <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitPath
            End If
            bolTran = True

            Dim Lock_ds As DataSet
            ' For each code, the row's CNTER is read first, and that result decides the next step.
            ' LockErr reports the row as busy elsewhere, Inv reports it as deleted, and any other
            ' non-Ok result reports a generic lock failure. Only Ok goes on to the update.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                Dim seqSkCd As String = m_dtPrintOn.Rows(i).Item("SEQSK_CD")
                stb.Length = 0
                stb.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(seqSkCd, "'", "''") & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                Lock_ds = New DataSet()
                cERR = FK01.gcnnMain.ExecuteAdapter(stb.ToString, Lock_ds, "")
                Select Case cERR
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & seqSkCd & "）"
                        ' A GoTo out of the Try block still runs Finally. Because rtn is still
                        ' -255 there, Finally rolls back, which also undoes the updates already
                        ' made for earlier codes in this loop.
                        GoTo ExitPath
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & seqSkCd & "）"
                        GoTo ExitPath
                    Case Else
                        PO_ErrMsg = "得意先データのロックに失敗しました（得意先コード= " & seqSkCd & "）"
                        GoTo ExitPath
                End Select
                Lock_ds.Dispose()
                Lock_ds = Nothing
                stb.Length = 0
                stb.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(seqSkCd, "'", "''") & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                cERR = FK01.gcnnMain.RunSql(stb.ToString, 0)
                If cERR <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    GoTo ExitPath
                End If
            Next
            ' Clearing bolTran and setting rtn to 0 after Commit keeps Finally from rolling back.
            ' If Commit throws instead, rtn stays -255 and bolTran stays True, so the Catch sets
            ' the message and Finally rolls back.
            FK01.gcnnMain.Commit()
            bolTran = False
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        Finally
            If rtn <> 0 And bolTran = True Then
                FK01.gcnnMain.RollBack()
                bolTran = False
            End If
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Works like UpdateFl_SEIQ_FL, but the codes come from a comma-separated string instead of
    ''' m_dtPrintOn.
    ''' </summary>
    Public Function UpdateFl_SEIQ_FL_WRUpload(PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255
        Dim stb As New System.Text.StringBuilder
        Dim cERR As Com01Def.Com01Err
        Dim bolTran As Boolean = False
        Try
            PO_ErrMsg = ""
            cERR = FK01.gcnnMain.BeginTrans
            If cERR <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitPath
            End If
            bolTran = True

            ' Split does not trim, so "A01, B02" yields "A01" and " B02", and the second code is
            ' looked up with its leading space. An empty string yields one empty element, so the
            ' loop still runs once with the code "".
            Dim strSeqArr() As String = Split(PI_SeqskCd, ",")
            Dim Lock_ds As DataSet
            For i As Integer = 0 To strSeqArr.Length - 1
                Dim seqSkCd As String = strSeqArr(i)
                stb.Length = 0
                stb.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & Replace(seqSkCd, "'", "''") & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                Lock_ds = New DataSet()
                cERR = FK01.gcnnMain.ExecuteAdapter(stb.ToString, Lock_ds, "")
                Select Case cERR
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & seqSkCd & "）"
                        ' Leaving through the GoTo runs Finally, which rolls back every code
                        ' handled so far in this call.
                        GoTo ExitPath
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & seqSkCd & "）"
                        GoTo ExitPath
                    Case Else
                        PO_ErrMsg = "得意先データのロックに失敗しました（得意先コード= " & seqSkCd & "）"
                        GoTo ExitPath
                End Select
                Lock_ds.Dispose()
                Lock_ds = Nothing
                stb.Length = 0
                stb.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & Replace(seqSkCd, "'", "''") & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
                cERR = FK01.gcnnMain.RunSql(stb.ToString, 0)
                If cERR <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    GoTo ExitPath
                End If
            Next
            ' Once Commit has run, bolTran is False and rtn is 0, so Finally does nothing.
            FK01.gcnnMain.Commit()
            bolTran = False
            rtn = 0
        Catch ex As Exception
            Dim M_st As New StackTrace()
            Dim M_sf As StackFrame
            M_sf = M_st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                M_sf.GetMethod.ReflectedType.ToString & vbCrLf & M_sf.GetMethod.Name
        Finally
            If rtn <> 0 And bolTran = True Then
                FK01.gcnnMain.RollBack()
                bolTran = False
            End If
        End Try
ExitPath:
        Return rtn
    End Function

    ''' <summary>
    ''' Loads each DL18 setting into m_Joken in two styles. Keys compared with "0"
    ''' (INJI_KUBUN_KISAI, INJI_TAXINVOICE_NO, INJI_HIN_CD, INJI_HIN_NM2) become True for any other
    ''' value, empty included. Keys compared with "1" become False unless the value is exactly "1".
    ''' ErrMsg is never checked, and an exception ends the read silently.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim ErrMsg As String = ""
        Try
            Dim sVal As String = ""

            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_KUBUN_KISAI", sVal, ErrMsg, "", "", "")
            If sVal = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If
            ' sVal is reset before every read, so a key that the reader leaves untouched is judged
            ' on "" rather than on the previous key's value.
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_TAXINVOICE_NO", sVal, ErrMsg, "", "", "")
            If sVal = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            Else
                m_Joken.injiTaxInvoiceNo = True
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_NYK_MEI", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.injiNykMei = True
            Else
                m_Joken.injiNykMei = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_TEKIYO", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.injiTekiyo = True
            Else
                m_Joken.injiTekiyo = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_URI_GOKEI", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.injiUriGokei = True
            Else
                m_Joken.injiUriGokei = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_HAKKO_YMD", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.injiHakkoYmd = True
            Else
                m_Joken.injiHakkoYmd = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_SEQSK_ADR", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.injiSeqskAdr = True
            Else
                m_Joken.injiSeqskAdr = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_HIN_CD", sVal, ErrMsg, "", "", "")
            If sVal = "0" Then
                m_Joken.injiHinCd = False
            Else
                m_Joken.injiHinCd = True
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "INJI_HIN_NM2", sVal, ErrMsg, "", "", "")
            If sVal = "0" Then
                m_Joken.injiHinNm2 = False
            Else
                m_Joken.injiHinNm2 = True
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "TOKUISAKI_BETU", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.tokuisakiBetu = True
            Else
                m_Joken.tokuisakiBetu = False
            End If
            sVal = ""
            ' An empty value maps to TokskYmd; otherwise CInt is used, so "1" becomes YmdToksk. A
            ' non-numeric value throws into the outer Catch, which skips every later key and
            ' leaves those at their current values.
            FK01.FK01_GetUnyoInfoOne("DL18", "", "KO_SORT", sVal, ErrMsg, "", "", "")
            If sVal = "" Then
                m_Joken.koSort = MDL_DL18_001.enmKoSort.TokskYmd
            Else
                m_Joken.koSort = CInt(sVal)
            End If

            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "GOKEI_URI_ONLY", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.gokeiUriOnly = True
            Else
                m_Joken.gokeiUriOnly = False
            End If
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "FUYO_FUKUMU", sVal, ErrMsg, "", "", "")
            If sVal = "1" Then
                m_Joken.FuyoFukumu = True
            Else
                m_Joken.FuyoFukumu = False
            End If

            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "JOGAI", sVal, ErrMsg, "", "", "")
            ' Integer.Parse throws on "" or non-numeric text. The inner Catch then leaves Jogai
            ' unchanged and reading continues with the next key.
            Try
                Dim intVal As Integer = 0
                intVal = Integer.Parse(sVal)
                m_Joken.Jogai = intVal
            Catch ex As Exception
            End Try
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "SUR_INJI_DEC_ZERO", sVal, ErrMsg, "", "", "")
            ' CInt("") throws as well, so a missing value keeps the current setting, which is
            ' Space after Initialize.
            Try
                m_Joken.SurInjiDecZero = CInt(sVal)
            Catch ex As Exception
            End Try
            sVal = ""
            FK01.FK01_GetUnyoInfoOne("DL18", "", "TANKA_INJI_DEC_ZERO", sVal, ErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(sVal)
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the same keys that ReadUnyo_Kyoyu reads, writing booleans as "1" or "0" and enums as
    ''' their integer text. ErrMsg is never checked, and an exception stops the save silently,
    ''' leaving the later keys unwritten.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim ErrMsg As String = ""
        Try
            Dim GCom As String
            Dim Section As String
            Dim Key As String
            Dim wVal As String

            If m_Joken.injiKubunKisai = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_KUBUN_KISAI" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                ' In the False branches GCom and wVal swap roles, but the call swaps them too. The
                ' first argument is therefore still "DL18" and the fourth is still the value "0".
                wVal = "DL18" : Section = "" : Key = "INJI_KUBUN_KISAI" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiTaxInvoiceNo = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_TAXINVOICE_NO" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_TAXINVOICE_NO" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiNykMei = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_NYK_MEI" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_NYK_MEI" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiTekiyo = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_TEKIYO" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_TEKIYO" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiUriGokei = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_URI_GOKEI" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_URI_GOKEI" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiHakkoYmd = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_HAKKO_YMD" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_HAKKO_YMD" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiSeqskAdr = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_SEQSK_ADR" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_SEQSK_ADR" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiHinCd = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_HIN_CD" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_HIN_CD" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.injiHinNm2 = True Then
                GCom = "DL18" : Section = "" : Key = "INJI_HIN_NM2" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "INJI_HIN_NM2" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.tokuisakiBetu = True Then
                GCom = "DL18" : Section = "" : Key = "TOKUISAKI_BETU" : wVal = "1"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            Else
                wVal = "DL18" : Section = "" : Key = "TOKUISAKI_BETU" : GCom = "0"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            End If
            ' koSort is written as integer text, for example YmdToksk becomes "1", which
            ' ReadUnyo_Kyoyu turns back into the enum with CInt.
            GCom = "DL18" : Section = "" : Key = "KO_SORT" : wVal = CInt(m_Joken.koSort)
            FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            ' From here the swap is reversed: the True branch puts the program in wVal and the
            ' value in GCom, and the calls follow each variable's role, so the order of the
            ' arguments stays correct.
            If m_Joken.gokeiUriOnly = True Then
                wVal = "DL18" : Section = "" : Key = "GOKEI_URI_ONLY" : GCom = "1"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            Else
                GCom = "DL18" : Section = "" : Key = "GOKEI_URI_ONLY" : wVal = "0"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.FuyoFukumu = True Then
                wVal = "DL18" : Section = "" : Key = "FUYO_FUKUMU" : GCom = "1"
                FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            Else
                GCom = "DL18" : Section = "" : Key = "FUYO_FUKUMU" : wVal = "0"
                FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            End If
            ' Jogai is written as integer text, which ReadUnyo_Kyoyu parses with Integer.Parse.
            wVal = "DL18" : Section = "" : Key = "JOGAI" : GCom = CInt(m_Joken.Jogai)
            FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
            ' Written as the enum's integer text, so Space becomes "2" and Nasi becomes "0".
            GCom = "DL18" : Section = "" : Key = "SUR_INJI_DEC_ZERO" : wVal = CType(m_Joken.SurInjiDecZero, Integer).ToString
            FK01.FK01_WriteUnyoInfo(GCom, Section, Key, wVal, ErrMsg, True, True, "", "", "", "")
            wVal = "DL18" : Section = "" : Key = "TANKA_INJI_DEC_ZERO" : GCom = CType(m_Joken.TankaInjiDecZero, Integer).ToString
            FK01.FK01_WriteUnyoInfo(wVal, Section, Key, GCom, ErrMsg, True, True, "", "", "", "")
        Catch ex As Exception
        End Try
    End Sub

End Module
