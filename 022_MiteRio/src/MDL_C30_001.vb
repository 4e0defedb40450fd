''' <summary>
''' Recomputes the carried balances in the billing-code balance master M63_SEQSK_ZAN and the payee
''' balance master M64_SIHSK_ZAN, then adds current slip totals onto them. SetSeqskZan and
''' SetSihskZan each build a list of balance records from two sources: the latest closing date per
''' code for codes whose SIME_TYPE is not 2, and a summed per-code amount for SIME_TYPE 2 codes.
''' Each record's balances are then filled through GetUriZan/GetMaeuZan or GetSirZan_KaikakeMiharai.
''' Only codes that already have a master row are written, and the schedule rows up to the new date
''' are deleted after each write. The UpdateM63_/UpdateM64_ functions then add slip totals, touching
''' only rows stamped with the same server time. Each Integer-returning function holds -255 until it
''' completes and reports failures through PO_ErrMsg.
''' </summary>
Module MDL_C30_001

    ''' <summary>
    ''' Recreated with gcnnMain at the start of every SetSeqskZan call. That one instance loads all
    ''' M63 rows, carries the m_zanTrkSiji flags that SetSeqskZan sets per record, and receives each
    ''' FncUpdateZan call.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' Payee-side counterpart of m_clsToksk, recreated at the start of every SetSihskZan call and
    ''' used there for GetSihskZan, the m_zanTrkSiji flags and FncUpdateZan.
    ''' </summary>
    Private m_clsSirsk As CLS_M42_Sirsk

    ''' <summary>
    ''' One row of GetSimeYmd_Seq's result: a trimmed billing code and the latest SEIQ_YMD found for
    ''' it. Because this is a Structure, each List.Add stores a copy, which lets one buffer be reset
    ''' and reused for every row.
    ''' </summary>
    Private Structure typSeqskSime    '' WC30_SEQSK_SIME
        Public SEQSK_CD As String
        Public SIME_YMD As String

        '' <summary>
        '' 初期化
        '' </summary>
        '' <remarks></remarks>
        Public Sub Initialize()
            SEQSK_CD = ""
            SIME_YMD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' One row of GetSimeYmd_Sih's result: a trimmed payee code and its latest SIH_SIMYMD. As a
    ''' Structure it is copied on List.Add, so the reused buffer in that loop does not alias earlier
    ''' entries.
    ''' </summary>
    Private Structure typSihskSime    '' WC30_SIHSK_SIME
        Public SIHSK_CD As String
        Public SIME_YMD As String

        '' <summary>
        '' 初期化
        '' </summary>
        '' <remarks></remarks>
        Public Sub Initialize()
            SIHSK_CD = ""
            SIME_YMD = ""
        End Sub
    End Structure
    ''************************************************************************************************
    '' <summary>
    '' UPDATE MAXYMD
    '' </summary>
    '' <param name="PO_ErrMsg"></param>
    '' <returns></returns>
    '' <remarks></remarks>
    ''************************************************************************************************
    Public Function SetSeqskZan(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result on every early Exit Function, including the catch block. Only
        ' reaching the end sets CFr_Err_OK, so callers must treat any other value as failure and
        ' read the text that the stopping step put into PO_ErrMsg.
        SetSeqskZan = -255

        Dim strSimeYmd As String = ""
        Dim tZan As New CLS_M32_Toksk.gtypSeqskZan
        Dim uriRec As New DataSet       ''前月以前売掛残高
        Dim uriRec2 As New DataSet      ''当月売掛残高
        Dim urikRec As New DataSet      ''売掛金(前受入金取消)の取得
        Dim zanRec As New DataSet       ''残高マスタからのデータ取得

        Dim lstZanMst As New List(Of CLS_M32_Toksk.gtypSeqskZan)
        Dim lstSimeYmd As New List(Of typSeqskSime)    ''MAX売上締日一覧
        Try
            ' A fresh instance per run, bound to the shared connection gcnnMain. The same instance
            ' is used later for GetSeqskZan, m_zanTrkSiji and FncUpdateZan, so it must be created
            ' before any of those steps.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            ''MAXデータあり分の処理
            ''請求先コード毎に取得する
            If GetSimeYmd_Seq(lstSimeYmd, PO_ErrMsg) <> 0 Then Exit Function
            ' Reallocated after GetSimeYmd_Seq so the list starts empty. It first receives the
            ' records built from the FK26 lookup for non-SIME_TYPE-2 codes, then the SIME_TYPE 2
            ' records are appended after them.
            lstZanMst = New List(Of CLS_M32_Toksk.gtypSeqskZan)


            ' For each code, FK26_GetData_Seqsk is driven through the shared condition block
            ' MDL_FK26_SEIQ.gusrFK26_Joken. Initialize clears the previous iteration's conditions,
            ' and From and To are both set to this one code with its latest closing date. The
            ' call's results are then read from gdtFK26_Seqsk immediately, before the next
            ' iteration overwrites them.
            For i = 0 To lstSimeYmd.Count - 1

                ''MAXの締年月
                strSimeYmd = lstSimeYmd(i).SIME_YMD

                '↓↓20090615
                ''請求先情報の取得
                MDL_FK26_SEIQ.gusrFK26_Joken.Initialize()
                MDL_FK26_SEIQ.gusrFK26_Joken.PgId = "C30"
                MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd = strSimeYmd
                MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdFr = lstSimeYmd(i).SEQSK_CD
                MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdTo = lstSimeYmd(i).SEQSK_CD
                ' Only a negative return stops the run; zero or positive continues to read
                ' gdtFK26_Seqsk, which may hold no rows, in which case the code adds nothing to
                ' the list.
                If FK26_GetData_Seqsk(PO_ErrMsg) < 0 Then Exit Function
                '↑↑20090615

                ''請求先マスタより抽出する
                If gdtFK26_Seqsk.Rows.Count >= 1 Then

                    ' Each returned row becomes one balance record. All three carry dates
                    ' (ST_URZN_YMD, ST_SEZN_YMD, ST_MAZN_YMD) are set to the code's latest closing
                    ' date, and ST_SEZN_KIN takes the row's KONZAN. ST_URZN_KIN and ST_MAZN_KIN
                    ' are filled by the recompute loop further down.
                    For chk_Cnt = 0 To gdtFK26_Seqsk.Rows.Count - 1
                        ''残高レコードのクリア
                        tZan.Initialize()

                        tZan.CD = CStr(gdtFK26_Seqsk.Rows(chk_Cnt)("SEQSK_CD")).Trim
                        tZan.ST_URZN_YMD = strSimeYmd
                        tZan.ST_SEZN_YMD = strSimeYmd
                        tZan.ST_MAZN_YMD = strSimeYmd
                        tZan.ST_SEZN_KIN = gdtFK26_Seqsk.Rows(chk_Cnt)("KONZAN")

                        lstZanMst.Add(tZan)     ''売掛残、相殺残を結合して登録
                    Next

                End If
            Next

            ''都度支払の残高を取得し取込む(全更新妥当だと3か月に一度のため、繰越処理が必要）
            If GetUriZan_Tudo(uriRec, PO_ErrMsg) <> 0 Then Exit Function
            ' SIME_TYPE 2 codes have no per-code closing date here. m_DelSetlYmd becomes every
            ' carry date, and KIN from GetUriZan_Tudo (0 when the code has no R12 rows) is placed
            ' in ST_URZN_KIN and ST_SEZN_KIN.
            For ii = 0 To uriRec.Tables(0).Rows.Count - 1
                ''残高レコードのクリア
                tZan.Initialize()

                tZan.CD = CStr(uriRec.Tables(0).Rows(ii)("SEQSK_CD")).Trim
                tZan.ST_URZN_YMD = m_DelSetlYmd
                tZan.ST_SEZN_YMD = m_DelSetlYmd
                tZan.ST_MAZN_YMD = m_DelSetlYmd
                tZan.ST_URZN_KIN = uriRec.Tables(0).Rows(ii)("KIN")
                tZan.ST_SEZN_KIN = uriRec.Tables(0).Rows(ii)("KIN")

                lstZanMst.Add(tZan)     ''売掛残、相殺残を結合して登録
            Next ii

            ' Second pass over the whole list, covering both sources. Each record is read out and
            ' its ST_URZN_KIN and ST_MAZN_KIN are recomputed from the stored M63 carry plus posted
            ' slips up to the record's own carry dates. The record is then written back at the
            ' same index. A failing lookup stops the whole run before any master row is touched.
            For x As Integer = 0 To lstZanMst.Count - 1
                ''まずは、売掛残、前受残の取得を行う
                tZan.Initialize()

                tZan = lstZanMst(x)

                Dim curUriZan As Decimal = 0
                Dim curMaeuZan As Decimal = 0

                ''売掛残の取得
                If GetUriZan(tZan.CD, tZan.ST_URZN_YMD, curUriZan, PO_ErrMsg) <> 0 Then Exit Function
                ''前受残の取得
                tZan.ST_URZN_KIN = curUriZan

                ' GetMaeuZan windows by ST_MAZN_YMD and GetUriZan by ST_URZN_YMD. Both dates were
                ' set to the same value when the record was built, so the two balances are cut off
                ' at the same point.
                If GetMaeuZan(tZan.CD, tZan.ST_MAZN_YMD, curMaeuZan, PO_ErrMsg) <> 0 Then Exit Function
                tZan.ST_MAZN_KIN = curMaeuZan

                lstZanMst(x) = tZan
            Next

            ''残高データの全件取得
            ''ソート変更20091023
            If m_clsToksk.GetSeqskZan("", "", 0, zanRec, "", PO_ErrMsg) <> 0 Then Exit Function

            ''DB更新時刻を取得
            Dim mntTime As String = ""
            ' Read once and shared by every FncUpdateZan call and both UpdateM63_ functions. Those
            ' two update only M63 rows whose MNT_YMD equals this exact string, so the additive
            ' updates reach only rows carrying the value passed in this run.
            mntTime = gcnnMain.GetSvrTime(False)

            ''残高更新関数呼び出し
            For x As Integer = 0 To lstZanMst.Count - 1

                ' Finds the existing master row for the record in the full set just loaded,
                ' matching the TOKSK_CD column against the record's code. FncSqlStr doubles
                ' quotes, which DataTable expressions also require, so a code containing a quote
                ' still matches. If several rows match, only rowZan(0) is consulted.
                Dim rowZan() As DataRow = zanRec.Tables(0).Select("TOKSK_CD ='" & FncSqlStr(lstZanMst(x).CD) & "'")

                ' The flags are reset for every record, so a flag raised for an earlier code never
                ' carries into this one.
                m_clsToksk.m_zanTrkSiji.Initialize()

                ''既存データは、前回繰越日付が小さいものだけ更新する
                If rowZan.Length <> 0 Then
                    ' This is a string comparison. A group is flagged, with its date and amount
                    ' together, only when the stored carry date sorts before the new one, so a
                    ' rerun with the same dates leaves the group unflagged. The ordering is
                    ' chronological only while both values share the same fixed-width digit
                    ' format.
                    If CStr(rowZan(0)("ST_URZN_YMD")) < lstZanMst(x).ST_URZN_YMD Then
                        m_clsToksk.m_zanTrkSiji.importST_URZN_YMD = True
                        m_clsToksk.m_zanTrkSiji.importST_URZN_KIN = True
                    End If
                    If CStr(rowZan(0)("ST_SEZN_YMD")) < lstZanMst(x).ST_SEZN_YMD Then
                        m_clsToksk.m_zanTrkSiji.importST_SEZN_YMD = True
                        m_clsToksk.m_zanTrkSiji.importST_SEZN_KIN = True
                    End If
                    If CStr(rowZan(0)("ST_MAZN_YMD")) < lstZanMst(x).ST_MAZN_YMD Then
                        m_clsToksk.m_zanTrkSiji.importST_MAZN_YMD = True
                        m_clsToksk.m_zanTrkSiji.importST_MAZN_KIN = True
                    End If

                    ' Called for every code that already has a master row, even when no flag was
                    ' raised. Codes without a row never reach FncUpdateZan or the R13 delete that
                    ' follows. The delete uses ST_SEZN_YMD as its upper bound.
                    If m_clsToksk.FncUpdateZan(lstZanMst(x), PO_ErrMsg, mntTime) <> 0 Then Exit Function

                    '回収予定を削除
                    If DeleteKaisyuYotei(lstZanMst(x).CD, lstZanMst(x).ST_SEZN_YMD, PO_ErrMsg) <> 0 Then Exit Function
                End If
            Next
            ''前受・売掛残を請求先残高マスタに反映定時実行

            ''売掛残に今回の売掛請求を加算(D11, D12)
            If UpdateM63_UriKakeZan(mntTime, PO_ErrMsg) <> 0 Then Exit Function

            ''前受残に今回の
            ''・前受請求(D11,D12)
            ''・売上明細毎売上(D21，D22)
            '' を加算　売上処理された前受は除外
            If UpdateM63_MaeSeiqZan(mntTime, PO_ErrMsg) <> 0 Then Exit Function

            ' Success is set only after both additive updates ran, in this order.
            ' UpdateM63_UriKakeZan compares slip dates with the carry dates now stored in M63,
            ' which the loop above may just have moved.
            SetSeqskZan = CFr_Err_OK


        Catch ex As Exception
            ' GetFrame(0) of a newly built StackTrace is this method itself, so the message names
            ' this module's type and SetSeqskZan. The result stays -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            ' Each DataSet is disposed in its own Try, so a failure while disposing one neither
            ' skips the others nor replaces the outcome already set.
            Try
                If Not uriRec Is Nothing Then
                    uriRec.Dispose()
                    uriRec = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not uriRec2 Is Nothing Then
                    uriRec2.Dispose()
                    uriRec2 = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not urikRec Is Nothing Then
                    urikRec.Dispose()
                    urikRec = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not zanRec Is Nothing Then
                    zanRec.Dispose()
                    zanRec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''************************************************************************************************
    '' <summary>
    '' UPDATE MAXYMD
    '' </summary>
    '' <param name="PO_ErrMsg"></param>
    '' <returns></returns>
    '' <remarks></remarks>
    ''************************************************************************************************
    Public Function SetSihskZan(ByRef PO_ErrMsg As String) As Integer

        ' Mirrors SetSeqskZan for payees, with two carry dates (ST_KAZN_YMD, ST_SHZN_YMD) instead
        ' of three. ST_KAZN_KIN and ST_MIZN_KIN are recomputed together by a single query, and the
        ' same -255/CFr_Err_OK convention applies.
        SetSihskZan = -255

        Dim strSimeYmd As String = ""
        Dim tZan As New CLS_M42_Sirsk.gtypSihskZan
        Dim sirRec As New DataSet       ''前月以前買掛残高
        Dim sirRec2 As New DataSet      ''当月買掛残高
        Dim urikRec As New DataSet      ''買掛金(前受入金取消)の取得
        Dim zanRec As New DataSet       ''残高マスタからのデータ取得


        Dim lstZanMst As New List(Of CLS_M42_Sirsk.gtypSihskZan)
        Dim lstSimeYmd As New List(Of typSihskSime)    ''MAX売上締日一覧
        Try
            ' Must exist before GetSihskZan, m_zanTrkSiji and FncUpdateZan are used below, and is
            ' bound to the shared gcnnMain connection.
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)


            ''MAXデータあり分の処理
            ''請求先コード毎に取得する
            If GetSimeYmd_Sih(lstSimeYmd, PO_ErrMsg) <> 0 Then Exit Function
            ' Reallocated so the list starts empty. Records from the FK26 payee lookup come first,
            ' and the SIME_TYPE 2 records are appended after them.
            lstZanMst = New List(Of CLS_M42_Sirsk.gtypSihskZan)

            ' For each payee code, the shared MDL_FK26_SIHA.gusrFK26_Joken block is reset, then
            ' loaded with this one code as both range ends and with its latest SIH_SIMYMD.
            ' gdtFK26_Sihsk is read right after the call, before the next iteration replaces it.
            For i = 0 To lstSimeYmd.Count - 1

                ''MAXの締年月
                strSimeYmd = lstSimeYmd(i).SIME_YMD

                '↓↓20090615
                ''請求先情報の取得
                MDL_FK26_SIHA.gusrFK26_Joken.Initialize()
                MDL_FK26_SIHA.gusrFK26_Joken.PgId = "C30"
                MDL_FK26_SIHA.gusrFK26_Joken.SimeYmd = strSimeYmd
                MDL_FK26_SIHA.gusrFK26_Joken.SihskCdFr = lstSimeYmd(i).SIHSK_CD
                MDL_FK26_SIHA.gusrFK26_Joken.SihskCdTo = lstSimeYmd(i).SIHSK_CD
                ' Only a negative return stops the run; an empty gdtFK26_Sihsk just adds no
                ' records for this code.
                If FK26_GetData_Sihsk(PO_ErrMsg) < 0 Then Exit Function
                '↑↑20090615

                ''請求先マスタより抽出する
                If gdtFK26_Sihsk.Rows.Count >= 1 Then

                    ' Both carry dates take the latest closing date, and ST_SHZN_KIN takes the
                    ' row's KONZAN. ST_KAZN_KIN and ST_MIZN_KIN are filled by the recompute loop.
                    For chk_Cnt = 0 To gdtFK26_Sihsk.Rows.Count - 1
                        ''残高レコードのクリア
                        tZan.Initialize()

                        tZan.CD = CStr(gdtFK26_Sihsk.Rows(chk_Cnt)("SIHSK_CD")).Trim
                        tZan.ST_KAZN_YMD = strSimeYmd
                        tZan.ST_SHZN_YMD = strSimeYmd
                        tZan.ST_SHZN_KIN = gdtFK26_Sihsk.Rows(chk_Cnt)("KONZAN")

                        lstZanMst.Add(tZan)     ''買掛残、支払残を結合して登録
                    Next

                End If
            Next

            ''都度支払の残高を取得し取込む(全更新妥当だと3か月に一度のため、繰越処理が必要）
            If GetSirZan_Tudo(sirRec, PO_ErrMsg) <> 0 Then Exit Function
            ' SIME_TYPE 2 payees use m_DelSetlYmd for both carry dates and KIN from GetSirZan_Tudo
            ' as ST_SHZN_KIN. A payee with no R22 rows still arrives here with 0.
            For ii = 0 To sirRec.Tables(0).Rows.Count - 1
                ''残高レコードのクリア
                tZan.Initialize()

                tZan.CD = CStr(sirRec.Tables(0).Rows(ii)("SIHSK_CD")).Trim
                tZan.ST_KAZN_YMD = m_DelSetlYmd
                tZan.ST_SHZN_YMD = m_DelSetlYmd
                tZan.ST_SHZN_KIN = sirRec.Tables(0).Rows(ii)("KIN")

                lstZanMst.Add(tZan)     ''買掛残、支払残を結合して登録
            Next ii

            ' One query per record returns both amounts. Both are windowed by ST_KAZN_YMD, so
            ' ST_MIZN_KIN is cut off at the same date as ST_KAZN_KIN.
            For x As Integer = 0 To lstZanMst.Count - 1
                ''まずは、買掛残、未払残の取得を行う
                tZan.Initialize()

                tZan = lstZanMst(x)

                Dim KaihaZan As Decimal = 0
                Dim MihaZan As Decimal = 0

                ''買掛残・未払残の取得
                If GetSirZan_KaikakeMiharai(tZan.CD, tZan.ST_KAZN_YMD, KaihaZan, MihaZan, PO_ErrMsg) <> 0 Then Exit Function
                tZan.ST_KAZN_KIN = KaihaZan
                tZan.ST_MIZN_KIN = MihaZan

                lstZanMst(x) = tZan
            Next

            ''残高データの全件取得
            ''ソート変更20091023
            If m_clsSirsk.GetSihskZan("", "", 0, zanRec, "", PO_ErrMsg) <> 0 Then Exit Function

            ''DB更新時刻を取得
            Dim mntTime As String = ""
            ' As on the billing side, this one value is passed to every FncUpdateZan call and to
            ' UpdateM64_KaiKakeZan. That function updates only rows whose MNT_YMD matches this
            ' string exactly.
            mntTime = gcnnMain.GetSvrTime(False)

            ''残高更新関数呼び出し
            For x As Integer = 0 To lstZanMst.Count - 1

                ' The loaded M64 set is searched on its SIRSK_CD column using the payee code held
                ' in CD. Only the first match is used.
                Dim rowZan() As DataRow = zanRec.Tables(0).Select("SIRSK_CD ='" & FncSqlStr(lstZanMst(x).CD) & "'")

                ' Flags are cleared per record so none leak from the previous payee.
                m_clsSirsk.m_zanTrkSiji.Initialize()

                ''既存データは、前回繰越日付が小さいものだけ更新する
                If rowZan.Length <> 0 Then
                    ' A newer payable carry date also raises the ST_MIZN_KIN flag, because both
                    ' amounts were recomputed against that same ST_KAZN_YMD.
                    If CStr(rowZan(0)("ST_KAZN_YMD")) < lstZanMst(x).ST_KAZN_YMD Then
                        m_clsSirsk.m_zanTrkSiji.importST_KAZN_YMD = True
                        m_clsSirsk.m_zanTrkSiji.importST_KAZN_KIN = True
                        m_clsSirsk.m_zanTrkSiji.importST_MIZN_KIN = True
                    End If
                    ' The ST_SHZN group is flagged independently. A record can therefore refresh
                    ' its ST_SHZN pair while leaving the ST_KAZN pair as stored, and the reverse.
                    If CStr(rowZan(0)("ST_SHZN_YMD")) < lstZanMst(x).ST_SHZN_YMD Then
                        m_clsSirsk.m_zanTrkSiji.importST_SHZN_YMD = True
                        m_clsSirsk.m_zanTrkSiji.importST_SHZN_KIN = True
                    End If

                    ' Runs only for payees that already have a master row. The R23 delete that
                    ' follows uses the record's ST_SHZN_YMD as its upper bound.
                    If m_clsSirsk.FncUpdateZan(lstZanMst(x), PO_ErrMsg, mntTime) <> 0 Then Exit Function

                    '決済予定を削除
                    If DeleteKesaiYotei(lstZanMst(x).CD, lstZanMst(x).ST_SHZN_YMD, PO_ErrMsg) <> 0 Then Exit Function
                End If
            Next
            ''買掛・未払残を支払先残高マスタに反映

            ''買掛残＆未払残に今回の買掛請求を加算(D31, D32)
            If UpdateM64_KaiKakeZan(mntTime, PO_ErrMsg) <> 0 Then Exit Function

            ' Reached after UpdateM64_KaiKakeZan succeeds; the payee side has no step
            ' corresponding to UpdateM63_MaeSeiqZan.
            SetSihskZan = CFr_Err_OK


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is SetSihskZan itself, so PO_ErrMsg names this method,
            ' and the result stays -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            ' Each disposal sits in its own Try so one failure cannot skip the remaining
            ' disposals.
            Try
                If Not sirRec Is Nothing Then
                    sirRec.Dispose()
                    sirRec = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not sirRec2 Is Nothing Then
                    sirRec2.Dispose()
                    sirRec2 = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not urikRec Is Nothing Then
                    urikRec.Dispose()
                    urikRec = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not zanRec Is Nothing Then
                    zanRec.Dispose()
                    zanRec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''***********************************************************
    '' <summary>
    '''<para>機能：都度請求売掛残高の取得（処理条件が不確定なため、全ての売掛残を取得する）
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    '''</summary>
    '''<returns></returns>
    '''***********************************************************
    ''' <summary>
    ''' 変更履歴(直近10件)
    ''' 1)20090616
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetUriZan_Tudo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns one row per SIME_TYPE 2 billing code, with KIN as the sum of ZEIOFF and
        ' IKKATUZEI over its R12_SEIQ rows up to the m_DelSetlYmd cutoff. Example: R12 rows of
        ' 10,000 + 1,000 and 5,000 + 500 give KIN 16,500. A code with no R12 rows still appears,
        ' with 0.
        Dim sql As New System.Text.StringBuilder
        GetUriZan_Tudo = -255
        Dim rec As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            sql.Length = 0


            sql.AppendLine("SELECT  ")
            sql.AppendLine("A.SEQSK_CD, ")
            sql.AppendLine("SUM(KIN) AS KIN ")

            sql.AppendLine("FROM ")
            sql.AppendLine("( ")

            sql.AppendLine("SELECT ")
            sql.AppendLine("SEQSK_CD, ")
            ' These zero rows make every SIME_TYPE 2 code of the company appear in the result,
            ' including codes that have nothing in R12_SEIQ.
            sql.AppendLine("0 AS KIN ")
            sql.AppendLine("FROM M32_TOKSK ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SIME_TYPE = " & 2 & " AND KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")
            ''都度売掛残高データ
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("LTRIM(RTRIM(R12.SEQSK_CD)) AS SEQSK_CD, ")
            sql.AppendLine("SUM(ZEIOFF) + SUM(IKKATUZEI) AS KIN ")
            sql.AppendLine("FROM R12_SEIQ AS R12 ")
            sql.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON  ")
            sql.AppendLine("M32.TOKSK_CD = R12.TOKSK_CD AND  ")
            sql.AppendLine("M32.KAISYA_CD = R12.KAISYA_CD ")
            sql.AppendLine("WHERE  ")
            ' SEIQ_YMD is compared as a string with the Com06_DDto99 form of m_DelSetlYmd.
            ' GetSimeYmd_Seq applies the same cutoff to the codes whose SIME_TYPE is not 2.
            sql.AppendLine("R12.SEIQ_YMD <= '" & FncSqlStr(Com06_DDto99(m_DelSetlYmd)) & "' AND ")
            ' Because M32.SIME_TYPE is tested in WHERE, R12 rows whose TOKSK_CD has no M32 row
            ' drop out even though the join is a LEFT JOIN.
            sql.AppendLine("M32.SIME_TYPE = " & 2 & " AND R12.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            sql.AppendLine("GROUP BY  ")
            sql.AppendLine("R12.SEQSK_CD ")
            sql.AppendLine(") AS A ")


            ''--------------------------------------------------------
            sql.AppendLine("GROUP BY  ")
            ' The outer grouping merges a code's zero row with its summed row, so each code
            ' appears once. The rows are ordered by code.
            sql.AppendLine("A.SEQSK_CD ")

            sql.AppendLine("ORDER BY  ")
            sql.AppendLine("A.SEQSK_CD ")
            rec = New DataSet
            ' Only a negative ExecuteAdapter result counts as failure here. On any other result
            ' PO_ds receives the DataSet and the function succeeds.
            If gcnnMain.ExecuteAdapter(sql.ToString, rec) < 0 Then
                PO_ErrMsg = "都度請求の残高取得に失敗しました"
                Exit Function
            Else
                PO_ds = rec
                GetUriZan_Tudo = CFr_Err_OK
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''***********************************************************
    '' <summary>
    '''<para>機能：売掛残高の取得
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    '''</summary>
    '''<returns></returns>
    '''***********************************************************
    Private Function GetUriZan(ByVal PI_Seqskcd As String, ByVal PI_SimeYmd As String, _
                                   ByRef PO_UrikKin As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Receivable balance for one code: the stored ST_URZN_KIN in M63 plus ZEIOFF + IKKATUZEI
        ' of R11_URINYUKN rows with KEIJO_FL 1, dated after M63.ST_URZN_YMD and on or before
        ' PI_SimeYmd. Example: stored 50,000 and qualifying rows totalling 20,000 + 2,000 give
        ' 72,000.
        Dim sql As New System.Text.StringBuilder
        GetUriZan = -255
        Dim rec As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Reset first, so an Inv result or any early exit hands back 0 rather than a value
            ' left over from the caller.
            PO_UrikKin = 0
            sql.Length = 0

            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(A.KIN) AS URZN_KIN ")
            sql.AppendLine("FROM ")
            sql.AppendLine("( ")
            ''前回繰越額
            sql.AppendLine("SELECT  ")
            sql.AppendLine("ST_URZN_KIN AS KIN  ")
            sql.AppendLine("FROM M63_SEQSK_ZAN  ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SEQSK_CD ='" & FncSqlStr(PI_Seqskcd) & "' AND ")
            sql.AppendLine("KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            ''当月入金額
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(R11.ZEIOFF )+SUM(R11.IKKATUZEI ) AS KIN ")
            sql.AppendLine("FROM R11_URINYUKN  AS R11 ")
            sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            sql.AppendLine("M63.SEQSK_CD = R11.SEQSK_CD AND  ")
            sql.AppendLine("M63.KAISYA_CD = R11.KAISYA_CD ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("R11.KEIJO_FL = " & 1 & " AND ")
            sql.AppendLine("R11.SEQSK_CD ='" & FncSqlStr(PI_Seqskcd) & "' AND  ")
            ' The window opens after the stored carry date, so slips already folded into
            ' ST_URZN_KIN are not counted again. It closes at PI_SimeYmd.
            sql.AppendLine("R11.DEN_YMD > M63.ST_URZN_YMD AND  ")
            sql.AppendLine("R11.DEN_YMD <= '" & FncSqlStr(PI_SimeYmd) & "' AND  ")
            sql.AppendLine("R11.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            sql.AppendLine(") AS A ")
            ''--------------------------------------------------------
            rec = New DataSet
            ' The outer SUM without GROUP BY yields one row. That row is NULL when neither branch
            ' contributes, for example a code with no M63 row (the first branch is empty and the
            ' date test against M63 fails), and PO_UrikKin then stays 0.
            Select Case gcnnMain.ExecuteAdapter(sql.ToString, rec)
                Case Is = Com01Err.Ok
                    '売掛残高の取得に成功した場合
                    If Not IsDBNull(rec.Tables(0).Rows(0)("URZN_KIN")) Then PO_UrikKin = rec.Tables(0).Rows(0)("URZN_KIN")
                    GetUriZan = CFr_Err_OK
                ' Inv is accepted as success with a 0 balance; any other non-Ok result is a
                ' failure.
                Case Is = Com01Err.Inv
                    GetUriZan = CFr_Err_OK
                Case Else
                    '上記以外の場合
                    PO_ErrMsg = "売掛残高の取得に失敗しました"
                    Exit Function
            End Select
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''***********************************************************
    '' <summary>
    '''<para>機能：前受残高の取得
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    '''</summary>
    '''<returns></returns>
    '''***********************************************************
    Private Function GetMaeuZan(ByVal PI_Seqskcd As String, ByVal PI_SimeYmd As String, _
                                   ByRef PO_MaeuKin As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Advance-receipt balance for one code, built the same way as GetUriZan: stored
        ' ST_MAZN_KIN plus ZEIOFF + IKKATUZEI of R14_URINYUKNMAE rows with KEIJO_FL 1 dated after
        ' M63.ST_MAZN_YMD and on or before PI_SimeYmd. Example: stored 30,000 with qualifying rows
        ' of 8,000 + 800 gives 38,800.
        Dim sql As New System.Text.StringBuilder
        GetMaeuZan = -255
        Dim rec As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Reset first, so Inv, a NULL sum or an early exit all yield 0.
            PO_MaeuKin = 0
            sql.Length = 0

            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(A.KIN) AS MAZN_KIN ")
            sql.AppendLine("FROM ")
            sql.AppendLine("( ")
            ''前回繰越額
            sql.AppendLine("SELECT  ")
            sql.AppendLine("ST_MAZN_KIN AS KIN  ")
            sql.AppendLine("FROM M63_SEQSK_ZAN  ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SEQSK_CD ='" & FncSqlStr(PI_Seqskcd) & "' AND ")
            sql.AppendLine("KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            ''当月出金額
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(R14.ZEIOFF )+SUM(R14.IKKATUZEI ) AS KIN ")
            sql.AppendLine("FROM R14_URINYUKNMAE  AS R14 ")
            sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            sql.AppendLine("M63.SEQSK_CD = R14.SEQSK_CD AND  ")
            sql.AppendLine("M63.KAISYA_CD = R14.KAISYA_CD ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("R14.KEIJO_FL = " & 1 & " AND ")
            sql.AppendLine("R14.SEQSK_CD ='" & FncSqlStr(PI_Seqskcd) & "' AND  ")
            ' Uses the advance-receipt carry date, not ST_URZN_YMD, so each balance has its own
            ' window start.
            sql.AppendLine("R14.DEN_YMD > M63.ST_MAZN_YMD AND  ")
            sql.AppendLine("R14.DEN_YMD <= '" & FncSqlStr(PI_SimeYmd) & "' AND  ")
            sql.AppendLine("R14.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            sql.AppendLine(") AS A ")
            ''--------------------------------------------------------
            rec = New DataSet
            ' As in GetUriZan, one aggregate row comes back and a NULL total leaves PO_MaeuKin at
            ' 0. Inv counts as success and other non-Ok results as failure.
            Select Case gcnnMain.ExecuteAdapter(sql.ToString, rec)
                Case Is = Com01Err.Ok
                    '前受残高の取得に成功した場合
                    If Not IsDBNull(rec.Tables(0).Rows(0)("MAZN_KIN")) Then PO_MaeuKin = rec.Tables(0).Rows(0)("MAZN_KIN")
                    GetMaeuZan = CFr_Err_OK
                Case Is = Com01Err.Inv
                    GetMaeuZan = CFr_Err_OK
                Case Else
                    '上記以外の場合
                    PO_ErrMsg = "前受残高の取得に失敗しました"
                    Exit Function
            End Select
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''************************************************************************************************
    ''' <summary>
    '''<para>機能：支払先の買掛残高・未払残高を取得する
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function GetSirZan_KaikakeMiharai(ByVal PI_Sihskcd As String, ByVal PI_SimeYmd As String, _
                                                 ByRef PO_KaikKin As Decimal, ByRef PO_MihaKin As Decimal, ByRef PO_ErrMsg As String) As Integer

        ' Four UNION ALL branches feed two sums. KAIK_KIN is the stored ST_KAZN_KIN plus R21
        ' KAIK_ZEIOFF + KAIK_IKKATUZEI, and MIHA_KIN is the stored ST_MIZN_KIN plus R21
        ' MIHA_ZEIOFF + MIHA_IKKATUZEI. Each branch puts 0 in the column it does not feed.
        ' Example: stored 80,000 / 3,000 with posted 10,000 + 1,000 and 2,000 + 200 returns 91,000
        ' and 5,200.
        Dim sql As New System.Text.StringBuilder
        GetSirZan_KaikakeMiharai = -255
        Dim rec As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Both outputs start at 0 and change only when the matching sum is not NULL.
            PO_KaikKin = 0
            PO_MihaKin = 0
            sql.Length = 0

            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(A.KAZN_KIN) AS KAIK_KIN, ")     '買掛残高
            sql.AppendLine("SUM(A.MIZN_KIN) AS MIHA_KIN ")      '未払残高
            sql.AppendLine("FROM ")
            sql.AppendLine("( ")
            ''前回繰越額
            sql.AppendLine("SELECT  ")
            sql.AppendLine("ST_KAZN_KIN AS KAZN_KIN,  ")
            sql.AppendLine("0 AS MIZN_KIN  ")
            sql.AppendLine("FROM M64_SIHSK_ZAN  ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SIHSK_CD ='" & FncSqlStr(PI_Sihskcd) & "' AND ")
            sql.AppendLine("KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            ''当月買掛額
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("SUM(R21.KAIK_ZEIOFF )+SUM(R21.KAIK_IKKATUZEI ) AS KAZN_KIN, ")  ''買掛金額
            sql.AppendLine("0 AS MIZN_KIN  ")
            sql.AppendLine("FROM R21_SIRSHA  AS R21 ")
            sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
            sql.AppendLine("M64.SIHSK_CD = R21.SIHSK_CD AND  ")
            sql.AppendLine("M64.KAISYA_CD = R21.KAISYA_CD ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("R21.KEIJO_FL = " & 1 & " AND ")
            sql.AppendLine("R21.SIHSK_CD ='" & FncSqlStr(PI_Sihskcd) & "' AND  ")
            ' Payable slips count only if posted (KEIJO_FL 1), dated after the stored payable
            ' carry date and on or before PI_SimeYmd.
            sql.AppendLine("R21.DEN_YMD > M64.ST_KAZN_YMD AND  ")
            sql.AppendLine("R21.DEN_YMD <= '" & FncSqlStr(PI_SimeYmd) & "' AND  ")
            sql.AppendLine("R21.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            ''未払
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("0 AS KAZN_KIN,  ")
            sql.AppendLine("ST_MIZN_KIN AS MIZN_KIN  ")
            sql.AppendLine("FROM M64_SIHSK_ZAN  ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SIHSK_CD ='" & FncSqlStr(PI_Sihskcd) & "' AND ")
            sql.AppendLine("KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")


            '未払加算
            sql.AppendLine("UNION ALL ")

            ''当月未払額
            sql.AppendLine("SELECT  ")
            sql.AppendLine("0 AS KAZN_KIN, ")
            sql.AppendLine("SUM(R21.MIHA_ZEIOFF )+SUM(R21.MIHA_IKKATUZEI ) AS MIZN_KIN ")
            sql.AppendLine("FROM R21_SIRSHA  AS R21 ")
            sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
            sql.AppendLine("M64.SIHSK_CD = R21.SIHSK_CD AND  ")
            sql.AppendLine("M64.KAISYA_CD = R21.KAISYA_CD ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("R21.KEIJO_FL = " & 1 & " AND ")
            sql.AppendLine("R21.SIHSK_CD ='" & FncSqlStr(PI_Sihskcd) & "' AND  ")
            ' The unpaid branch is windowed by ST_KAZN_YMD as well; no separate unpaid carry date
            ' takes part in this query.
            sql.AppendLine("R21.DEN_YMD > M64.ST_KAZN_YMD AND  ")
            sql.AppendLine("R21.DEN_YMD <= '" & FncSqlStr(PI_SimeYmd) & "' AND  ")
            sql.AppendLine("R21.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            sql.AppendLine(") AS A ")
            ''--------------------------------------------------------
            rec = New DataSet
            ' Each column is read independently, so one NULL sum leaves only its own output at 0.
            ' Inv counts as success.
            Select Case gcnnMain.ExecuteAdapter(sql.ToString, rec)
                Case Is = Com01Err.Ok
                    '買掛残高・未払残高の取得に成功した場合
                    If Not IsDBNull(rec.Tables(0).Rows(0)("KAIK_KIN")) Then PO_KaikKin = rec.Tables(0).Rows(0)("KAIK_KIN")
                    If Not IsDBNull(rec.Tables(0).Rows(0)("MIHA_KIN")) Then PO_MihaKin = rec.Tables(0).Rows(0)("MIHA_KIN")
                    GetSirZan_KaikakeMiharai = CFr_Err_OK
                Case Is = Com01Err.Inv
                    GetSirZan_KaikakeMiharai = CFr_Err_OK
                Case Else
                    '上記以外の場合
                    PO_ErrMsg = "買掛残高・未払残高の取得に失敗しました"
                    Exit Function
            End Select
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''***********************************************************
    '' <summary>
    '''<para>機能：都度支払買掛残高の取得（処理条件が不確定なため、全ての買掛残を取得する）
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    '''</summary>
    '''<returns></returns>
    '''***********************************************************
    ''' <summary>
    ''' 変更履歴(直近10件)
    ''' 1)20090616
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetSirZan_Tudo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Payee counterpart of GetUriZan_Tudo. It lists every SIME_TYPE 2 row of M42_SIRSK with
        ' KIN 0, then adds the summed ZEIOFF + IKKATUZEI of R22_SIHA per SIHSK_CD with SIH_SIMYMD
        ' on or before the m_DelSetlYmd cutoff, and merges both by code. Example: R22 rows of
        ' 7,000 + 700 give KIN 7,700.
        Dim sql As New System.Text.StringBuilder
        GetSirZan_Tudo = -255
        Dim rec As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            sql.Length = 0


            sql.AppendLine("SELECT  ")
            sql.AppendLine("A.SIHSK_CD, ")
            sql.AppendLine("SUM(KIN) AS KIN ")

            sql.AppendLine("FROM ")
            sql.AppendLine("( ")

            sql.AppendLine("SELECT ")
            sql.AppendLine("SIHSK_CD, ")
            sql.AppendLine("0 AS KIN ")
            sql.AppendLine("FROM M42_SIRSK ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("SIME_TYPE = " & 2 & " AND KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")
            ''都度買掛残高データ
            sql.AppendLine("UNION ALL ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("LTRIM(RTRIM(R22.SIHSK_CD)) AS SIHSK_CD, ")
            sql.AppendLine("SUM(ZEIOFF) + SUM(IKKATUZEI) AS KIN ")
            sql.AppendLine("FROM R22_SIHA AS R22 ")
            sql.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON  ")
            ' The join goes through R22.SIRSK_CD while the output is grouped by R22.SIHSK_CD, so
            ' SIME_TYPE is taken from the M42 row each R22 record points at.
            sql.AppendLine("M42.SIRSK_CD = R22.SIRSK_CD AND  ")
            sql.AppendLine("M42.KAISYA_CD = R22.KAISYA_CD ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("R22.SIH_SIMYMD <= '" & FncSqlStr(Com06_DDto99(m_DelSetlYmd)) & "' AND ")
            sql.AppendLine("M42.SIME_TYPE = " & 2 & " AND R22.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            sql.AppendLine("GROUP BY  ")
            sql.AppendLine("R22.SIHSK_CD ")
            sql.AppendLine(") AS A ")


            ''--------------------------------------------------------
            sql.AppendLine("GROUP BY  ")
            ' The outer grouping yields one row per payee code, merging its zero row with any
            ' summed row.
            sql.AppendLine("A.SIHSK_CD ")

            sql.AppendLine("ORDER BY  ")
            sql.AppendLine("A.SIHSK_CD ")
            rec = New DataSet
            ' Only a negative result fails; otherwise the DataSet is handed to PO_ds.
            If gcnnMain.ExecuteAdapter(sql.ToString, rec) < 0 Then
                PO_ErrMsg = "都度支払の残高取得に失敗しました"
                Exit Function
            Else
                PO_ds = rec
                GetSirZan_Tudo = CFr_Err_OK
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''**********************************************************************************************
    ''' <summary>
    '''<para>機能：回収予定テーブルデータ削除
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_SimeYmd">締年月日</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function DeleteKaisyuYotei(ByVal PI_SeqskCd As String, ByVal PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Deletes every R13_KAISYU_YOTEI row of the code and company whose SIME_YMD is on or
        ' before the Com06_DDto99 form of PI_SimeYmd. SetSeqskZan calls it once per existing
        ' master row, right after FncUpdateZan.
        Dim strSql As New System.Text.StringBuilder
        DeleteKaisyuYotei = -255

        Try

            PO_ErrMsg = ""
            strSql.Length = 0

            '*** 削除SQL（回収予定テーブル）
            strSql.AppendLine("DELETE FROM R13_KAISYU_YOTEI ")
            strSql.AppendLine("WHERE SIME_YMD <= '" & FncSqlStr(Com06_DDto99(PI_SimeYmd)) & "' AND SEQSK_CD = '" & FncSqlStr(PI_SeqskCd) & "' AND KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "'  ")


            ' Any result at or above Com01Err.Ok counts as success, unlike the UPDATE functions
            ' below, which require exactly Ok.
            If gcnnMain.RunSql(strSql.ToString) < Com01Err.Ok Then
                PO_ErrMsg = "回収予定データの削除に失敗しました"
                Exit Function
            End If
            DeleteKaisyuYotei = CFr_Err_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''**********************************************************************************************
    ''' <summary>
    '''<para>機能：決済予定テーブルデータ削除
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PI_SihskCd">支払先コード</param>
    ''' <param name="PI_SimeYmd">締年月日</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function DeleteKesaiYotei(ByVal PI_SihskCd As String, ByVal PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Deletes the R23_KESAI_YOTEI rows of the payee and company whose SIME_YMD is on or before
        ' the Com06_DDto99 form of PI_SimeYmd. SetSihskZan calls it once per existing master row,
        ' after FncUpdateZan.
        Dim strSql As New System.Text.StringBuilder
        DeleteKesaiYotei = -255

        Try

            PO_ErrMsg = ""
            strSql.Length = 0

            '*** 削除SQL（決済予定テーブル）
            strSql.AppendLine("DELETE FROM R23_KESAI_YOTEI ")
            strSql.AppendLine("WHERE SIME_YMD <= '" & FncSqlStr(Com06_DDto99(PI_SimeYmd)) & "' AND SIHSK_CD = '" & FncSqlStr(PI_SihskCd) & "' AND KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "'  ")


            ' Like DeleteKaisyuYotei, only a result below Com01Err.Ok is a failure.
            If gcnnMain.RunSql(strSql.ToString) < Com01Err.Ok Then
                PO_ErrMsg = "決済予定データの削除に失敗しました"
                Exit Function
            End If
            DeleteKesaiYotei = CFr_Err_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''**********************************************************************************************
    ''' <summary>
    '''<para>機能：売掛残高に今回の売掛げ請求分（売上）を合算する
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function UpdateM63_UriKakeZan(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds to ST_URZN_KIN the ZEIOFF + IKKATUZEI totals of posted sales (D11 header, D12
        ' lines) for each billing code. Only M63 rows stamped with PI_MntYmd are affected.
        ' Example: a code whose qualifying lines total 12,000 + 1,200 gains 13,200.
        Dim sql As New System.Text.StringBuilder
        UpdateM63_UriKakeZan = -255

        Try
            PO_ErrMsg = ""
            sql.Length = 0

            ''加算対象
            ''(1)売上分(D11, D12)
            ''A.売上の内、各々締日が今日前かつ精算済（前受請求取消の追加売上分）
            sql.AppendLine("UPDATE M63_SEQSK_ZAN SET ")
            ' UPDATE … FROM with += adds the subquery total onto the existing balance instead of
            ' replacing it; running this twice with the same stamp would add twice.
            sql.AppendLine("ST_URZN_KIN += URI.KIN ")
            sql.AppendLine("FROM M63_SEQSK_ZAN AS M63 ")
            sql.AppendLine("LEFT JOIN ")
            sql.AppendLine("(  ")
            sql.AppendLine("SELECT  ")
            sql.AppendLine("H.SEQSK_CD, ")
            sql.AppendLine("SUM(B.ZEIOFF)+SUM(B.IKKATUZEI) AS KIN ")
            sql.AppendLine("FROM D11_URI_HD AS H  ")
            sql.AppendLine("LEFT JOIN D12_URI_BD AS B ON  ")
            sql.AppendLine("B.DATA_NO = H.DATA_NO AND   ")
            sql.AppendLine("B.KAISYA_CD = H.KAISYA_CD  ")
            sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            sql.AppendLine("M63.SEQSK_CD = H.SEQSK_CD AND  ")
            sql.AppendLine("M63.KAISYA_CD =H.KAISYA_CD ")
            sql.AppendLine("WHERE   ")
            sql.AppendLine("H.KEIJO_FL = " & 1 & " AND  ")
            ' Together with the next lines, this picks posted slips (KEIJO_FL 1, GENKAKE_FL 1,
            ' non-empty SIME_YMD, DEN_NO other than 999999999). The slip date must be after the
            ' code's carry date and the closing date on or before it, which ties the selection to
            ' the carry dates now in M63.
            sql.AppendLine("H.SIME_YMD <= M63.ST_URZN_YMD AND ")
            sql.AppendLine("H.DEN_YMD > M63.ST_URZN_YMD AND ")
            sql.AppendLine("H.DEN_NO<>'" & 999999999 & "' AND ")
            sql.AppendLine("H.GENKAKE_FL = " & 1 & " AND ")
            sql.AppendLine("H.SIME_YMD <> '' AND ")
            sql.AppendLine("H.KAISYA_CD='" & FncSqlStr(gstrKaiCd) & "'   ")

            sql.AppendLine("GROUP BY  ")
            sql.AppendLine("H.SEQSK_CD ")


            sql.AppendLine(") AS URI ON ")
            sql.AppendLine("URI.SEQSK_CD =M63.SEQSK_CD  ")

            sql.AppendLine("WHERE ")
            ' Repeating the match in WHERE limits the update to codes that have a subquery row, so
            ' codes with no qualifying slips keep their balance instead of being combined with
            ' NULL.
            sql.AppendLine("M63.SEQSK_CD=URI.SEQSK_CD AND ")
            ' Restricts the update to rows carrying this run's server-time stamp.
            sql.AppendLine("M63.MNT_YMD ='" & FncSqlStr(PI_MntYmd) & "' AND ")
            sql.AppendLine("M63.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

            ' Anything other than exactly Ok is treated as failure.
            If gcnnMain.RunSql(sql.ToString) <> Com01Err.Ok Then
                PO_ErrMsg = "請求先残高マスタの更新に失敗しました。"
                Exit Function
            End If


            UpdateM63_UriKakeZan = CFr_Err_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''**********************************************************************************************
    ''' <summary>
    '''<para>機能：買掛残高に今回の買掛請求分（仕入）を合算する
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function UpdateM64_KaiKakeZan(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds this period's purchase slips (D31 header, D32 lines) to M64 in two UPDATE passes,
        ' one per balance column. Only rows stamped with PI_MntYmd are updated, and only for
        ' payees that have qualifying lines.
        Dim sql As New System.Text.StringBuilder
        UpdateM64_KaiKakeZan = -255

        Try
            PO_ErrMsg = ""
            ''加算対象
            ''(1)仕入分(D31, D32)

            ''買掛残と未払残に対してそれぞれ別UPDATE実行
            For ii As Integer = 0 To 1
                ' The buffer is cleared at the top of each pass. Pass 0 builds the update for
                ' ST_KAZN_KIN and pass 1 the one for ST_MIZN_KIN.
                sql.Length = 0
                sql.AppendLine("UPDATE M64_SIHSK_ZAN SET ")
                If ii = 0 Then
                    sql.AppendLine("ST_KAZN_KIN += SIR.KIN ")
                Else
                    sql.AppendLine("ST_MIZN_KIN += SIR.KIN ")
                End If
                sql.AppendLine("FROM M64_SIHSK_ZAN AS M64 ")
                sql.AppendLine("LEFT JOIN ")
                sql.AppendLine("( ")
                sql.AppendLine("SELECT  ")
                sql.AppendLine("H.SIHSK_CD, ")
                ' Pass 0 totals ZEIOFF + IKKATUZEI and pass 1 totals ZEIOFF + ZEI, so the two
                ' balances use different tax columns.
                If ii = 0 Then
                    ''買掛残高の場合
                    sql.AppendLine("SUM(B.ZEIOFF)+SUM(B.IKKATUZEI) AS KIN ")
                Else
                    ''未払残の場合
                    sql.AppendLine("SUM(B.ZEIOFF)+SUM(B.ZEI) AS KIN ")
                End If
                sql.AppendLine("FROM D31_SIR_HD AS H  ")
                sql.AppendLine("LEFT JOIN D32_SIR_BD AS B ON  ")
                sql.AppendLine("B.DATA_NO = H.DATA_NO AND   ")
                sql.AppendLine("B.KAISYA_CD = H.KAISYA_CD  ")
                sql.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
                sql.AppendLine("M64.SIHSK_CD = H.SIHSK_CD AND  ")
                sql.AppendLine("M64.KAISYA_CD =H.KAISYA_CD ")
                sql.AppendLine("WHERE   ")
                sql.AppendLine("H.KEIJO_FL = " & 1 & " AND  ")
                ' Both passes use ST_KAZN_YMD as the window. Pass 0 changes only an amount column,
                ' so pass 1 sees the same dates and selects from the same slips.
                sql.AppendLine("H.SIME_YMD <= M64.ST_KAZN_YMD AND ")
                sql.AppendLine("H.DEN_YMD > M64.ST_KAZN_YMD AND ")
                sql.AppendLine("H.DEN_NO <>'" & 999999999 & "' AND ")
                ' Lines split on DENKU_CD: '114' lines go to ST_MIZN_KIN and lines with other
                ' values go to ST_KAZN_KIN. Example: a slip with a '114' line of 5,000 + 500 and
                ' another line of 20,000 + 2,000 adds 5,500 and 22,000 respectively.
                If ii = 0 Then
                    ''買掛残高
                    sql.AppendLine("B.DENKU_CD <>'114' AND ")
                Else
                    '未払残高
                    sql.AppendLine("B.DENKU_CD ='114' AND ")
                End If
                sql.AppendLine("H.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "'   ")
                sql.AppendLine("GROUP BY  ")
                sql.AppendLine("H.SIHSK_CD ")

                sql.AppendLine(") AS SIR ON ")
                sql.AppendLine("SIR.SIHSK_CD =M64.SIHSK_CD  ")

                sql.AppendLine("WHERE ")
                ' Requiring a subquery match keeps payees without qualifying lines untouched. The
                ' MNT_YMD test limits each pass to this run's stamped rows.
                sql.AppendLine("M64.SIHSK_CD=SIR.SIHSK_CD AND ")
                sql.AppendLine("M64.MNT_YMD ='" & FncSqlStr(PI_MntYmd) & "' AND ")
                sql.AppendLine("M64.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "'  ")

                ' Each pass must return exactly Ok; a failure in pass 1 exits with the -255
                ' result.
                If gcnnMain.RunSql(sql.ToString) <> Com01Err.Ok Then
                    PO_ErrMsg = "支払先残高マスタの更新に失敗しました。"
                    Exit Function
                End If
            Next

            UpdateM64_KaiKakeZan = CFr_Err_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''**********************************************************************************************
    ''' <summary>
    '''<para>機能：前受残高に今回の前受請求分を加算する
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''************************************************************************************************
    Private Function UpdateM63_MaeSeiqZan(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Applies advance-billing sales in two passes over M63. Pass 0 adds GENKAKE_FL 1 totals to
        ' ST_URZN_KIN, and pass 1 subtracts GENKAKE_FL 3 totals from ST_MAZN_KIN. Only headers
        ' with KYK_URI_TYPE_FL 1 whose KYK_DATA_NO appears in WC30_DEL_DENPYO are counted.
        Dim sql As New System.Text.StringBuilder
        UpdateM63_MaeSeiqZan = -255
        ' Concatenated into the SQL text as 1.
        Const dbKyk_URI_TYPE_FL = 1 ''"1"固定

        Try
            PO_ErrMsg = ""

            ''加算対象
            ''(2)前受分 ''請求取消データも対象に入るよう変更20100107
            ''B.売上と紐付いているもの
            ''A'.売上と紐付いていないもの
            ''A''.売上と紐付いていないかつ、請求先に対する売上が新規発生しているもの（パターンA″）
            ''A'''.請求先取消であるもの

            ''被請求取消データを作成
            If MDL_C30_003.InsertDelWK_Kyk(PO_ErrMsg) <> Com01Err.Ok Then Exit Function

            ' This loop runs only after InsertDelWK_Kyk has filled WC30_DEL_DENPYO, because the IS
            ' NOT NULL test below depends on that work table's rows.
            For mHENKOU As Integer = 0 To 1
                sql.Length = 0

                sql.AppendLine("UPDATE M63_SEQSK_ZAN SET ")
                If mHENKOU = 0 Then
                    sql.AppendLine("ST_URZN_KIN += URI.KIN ")
                Else
                    ' Pass 1 subtracts, so a positive line total lowers the advance-receipt
                    ' balance.
                    sql.AppendLine("ST_MAZN_KIN -= URI.KIN ")
                End If
                sql.AppendLine("FROM M63_SEQSK_ZAN AS M63 ")
                sql.AppendLine("LEFT JOIN ")
                sql.AppendLine("(  ")
                sql.AppendLine("SELECT  ")
                sql.AppendLine("H.SEQSK_CD, ")
                sql.AppendLine("SUM(B.ZEIOFF)+SUM(B.IKKATUZEI) AS KIN ")
                sql.AppendLine("FROM D11_URI_HD AS H  ")
                sql.AppendLine("LEFT JOIN D12_URI_BD AS B ON  ")
                sql.AppendLine("B.DATA_NO = H.DATA_NO AND   ")
                sql.AppendLine("B.KAISYA_CD = H.KAISYA_CD  ")

                ' The work table is joined on the header's KYK_DATA_NO. No date window appears in
                ' this query, so which slips count is decided by the rows in WC30_DEL_DENPYO and
                ' the flag tests.
                sql.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK_KYK ON  ")
                sql.AppendLine("WK_KYK.DATA_NO = H.KYK_DATA_NO AND   ")
                sql.AppendLine("WK_KYK.KAISYA_CD = H.KAISYA_CD  ")

                sql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
                sql.AppendLine("M63.SEQSK_CD = H.SEQSK_CD AND  ")
                sql.AppendLine("M63.KAISYA_CD =H.KAISYA_CD ")
                sql.AppendLine("WHERE   ")
                sql.AppendLine("H.KEIJO_FL = " & 1 & " AND  ")
                '' 20100319 入金を消し込んでいるかどかのチェックを行い、消し込んでいない前受請求分だけ加算
                sql.AppendLine("H.KYK_URI_TYPE_FL = " & dbKyk_URI_TYPE_FL & " AND ")

                ''2012/03/10
                sql.AppendLine(" WK_KYK.DATA_NO IS NOT NULL AND")

                ' Example: a header with GENKAKE_FL 1 and lines of 10,000 + 1,000 raises
                ' ST_URZN_KIN by 11,000. The same lines under GENKAKE_FL 3 lower ST_MAZN_KIN by
                ' 11,000.
                If mHENKOU = 0 Then
                    '売掛金（前受請求）を加算
                    sql.AppendLine("H.GENKAKE_FL = " & 1 & " AND ")
                Else
                    ' 20100319 前受残をマイナスして売上分を反映することに修正
                    sql.AppendLine("H.GENKAKE_FL = " & 3 & " AND ")  ''3の場合
                End If
                sql.AppendLine("H.KAISYA_CD='" & FncSqlStr(gstrKaiCd) & "'   ")

                sql.AppendLine("GROUP BY  ")
                sql.AppendLine("H.SEQSK_CD ")


                sql.AppendLine(") AS URI ON ")
                sql.AppendLine("URI.SEQSK_CD =M63.SEQSK_CD  ")


                sql.AppendLine("WHERE ")
                sql.AppendLine("M63.SEQSK_CD=URI.SEQSK_CD AND ")
                ' As in UpdateM63_UriKakeZan, only rows stamped with this run's time and having a
                ' subquery match are changed.
                sql.AppendLine("M63.MNT_YMD ='" & FncSqlStr(PI_MntYmd) & "' AND ")
                sql.AppendLine("M63.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")

                ' The message states which pass failed, so the caller can tell whether the first
                ' pass had already run.
                If gcnnMain.RunSql(sql.ToString) <> Com01Err.Ok Then
                    PO_ErrMsg = "請求先残高マスタの更新に失敗しました。（前受請求　" & If(mHENKOU = 0, "売掛残高加算", "前受残高加算") & "）"
                    Exit Function
                End If
            Next

            UpdateM63_MaeSeiqZan = CFr_Err_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        End Try

    End Function
    ''***********************************************************
    '' <summary>
    ''' 請求先ごとに最新の締日を取得
    ''' </summary>
    ''' <param name="PO_LstSimeYmd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''***********************************************************
    Private Function GetSimeYmd_Seq(ByRef PO_LstSimeYmd As List(Of typSeqskSime), ByRef PO_ErrMsg As String) As Integer
        ' Appends to the caller's list, without clearing it, one entry per R12 SEQSK_CD: the
        ' greatest SEIQ_YMD on or before the cutoff among rows whose M32 SIME_TYPE is not 2. MAX
        ' works on the stored string, so it returns the latest date only while dates share a
        ' fixed-width digit format.
        Dim retCom01Err As Com01Err                   '' Com01エラーコード格納用
        Dim sql As New System.Text.StringBuilder
        Dim strErrMsg As String = ""
        Dim rec As DataSet = Nothing

        ''UPDのみ実行なので、エラーが発生した場合は、（更新処理を行えるだけのデータはない）そのまま抜ける
        GetSimeYmd_Seq = -255
        ' A single Structure buffer is reset and refilled for each row; each Add stores a copy.
        Dim wkSeq As New typSeqskSime

        Try
            PO_ErrMsg = ""

            ''MAX締めを持つデータを取得する
            sql.Length = 0
            sql.AppendLine("SELECT  ")
            sql.AppendLine("R12.SEQSK_CD, ")
            sql.AppendLine("MAX(R12.SEIQ_YMD) AS MAX_SEIQ_YMD ")
            sql.AppendLine("FROM R12_SEIQ AS R12  ")
            sql.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            sql.AppendLine("M32.TOKSK_CD = R12.TOKSK_CD AND  ")
            sql.AppendLine("M32.KAISYA_CD = R12.KAISYA_CD ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("R12.SEIQ_YMD <= '" & FncSqlStr(Com06_DDto99(m_DelSetlYmd)) & "' AND  ")
            ' The complement of GetUriZan_Tudo's SIME_TYPE = 2 test. Testing M32 in WHERE also
            ' drops R12 rows without a matching M32 row.
            sql.AppendLine("M32.SIME_TYPE <> " & 2 & " AND ")
            sql.AppendLine("R12.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")
            sql.AppendLine("GROUP BY  ")
            sql.AppendLine("R12.SEQSK_CD ")
            sql.AppendLine("ORDER BY R12.SEQSK_CD ")


            rec = New DataSet
            retCom01Err = gcnnMain.ExecuteAdapter(sql.ToString, rec)

            Select Case retCom01Err
                Case Is = Com01Err.Ok

                    ''最終売上締日を配列に登録
                    For mm = 0 To rec.Tables(0).Rows.Count - 1
                        wkSeq.Initialize()

                        ' The code and date are trimmed here so later comparisons and lookups see
                        ' them without padding.
                        wkSeq.SEQSK_CD = CStr(rec.Tables(0).Rows(mm)("SEQSK_CD")).Trim
                        wkSeq.SIME_YMD = CStr(rec.Tables(0).Rows(mm)("MAX_SEIQ_YMD")).Trim
                        PO_LstSimeYmd.Add(wkSeq)
                    Next
                    GetSimeYmd_Seq = CFr_Err_OK

                ' Inv is treated as nothing to carry: success, with the list left unchanged.
                Case Is = Com01Err.Inv
                    'スキップ
                    GetSimeYmd_Seq = CFr_Err_OK
                Case Else
                    PO_ErrMsg = "マスタの締日の取得に失敗しました" & vbCrLf & strErrMsg
                    Exit Function
            End Select


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''***********************************************************
    '' <summary>
    '''<para>機能：マスタからそのデータに対する最新締日の取得（MAXデータありのみを対象とする）
    '''</para>
    '''<para>補足：</para>
    '''<para>備考：</para>
    '''</summary>
    '''<returns></returns>
    '''***********************************************************
    ''' <summary>
    ''' 変更履歴(直近10件)
    ''' 1)20090616
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetSimeYmd_Sih(ByRef PO_LstSimeYmd As List(Of typSihskSime), ByRef PO_ErrMsg As String) As Integer
        ' Appends to the caller's list one entry per R22 SIHSK_CD with its greatest SIH_SIMYMD on
        ' or before the cutoff, excluding payees whose M42 SIME_TYPE is 2. This set and
        ' GetSirZan_Tudo's set together feed SetSihskZan.
        Dim retCom01Err As Com01Err                   '' Com01エラーコード格納用
        Dim sql As New System.Text.StringBuilder
        Dim strErrMsg As String = ""
        Dim rec As DataSet = Nothing

        ''UPDのみ実行なので、エラーが発生した場合は、（更新処理を行えるだけのデータはない）そのまま抜ける
        GetSimeYmd_Sih = -255
        ' Reused Structure buffer; each List.Add stores a copy.
        Dim wkSih As New typSihskSime

        Try
            PO_ErrMsg = ""

            ''MAX締めを持つデータを取得する
            sql.Length = 0
            sql.AppendLine("SELECT  ")
            sql.AppendLine("R22.SIHSK_CD, ")
            sql.AppendLine("MAX(R22.SIH_SIMYMD) AS MAX_SIH_SIMYMD ")
            sql.AppendLine("FROM R22_SIHA AS R22  ")
            sql.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            ' M42 is joined on SIRSK_CD against R22.SIHSK_CD, unlike GetSirZan_Tudo, which joins
            ' through R22.SIRSK_CD.
            sql.AppendLine("M42.SIRSK_CD = R22.SIHSK_CD AND  ")
            sql.AppendLine("M42.KAISYA_CD = R22.KAISYA_CD ")
            sql.AppendLine("WHERE  ")
            sql.AppendLine("R22.SIH_SIMYMD <= '" & FncSqlStr(Com06_DDto99(m_DelSetlYmd)) & "' AND  ")
            sql.AppendLine("M42.SIME_TYPE <> " & 2 & " AND ")
            sql.AppendLine("R22.KAISYA_CD ='" & FncSqlStr(gstrKaiCd) & "' ")
            sql.AppendLine("GROUP BY  ")
            sql.AppendLine("R22.SIHSK_CD ")
            sql.AppendLine("ORDER BY R22.SIHSK_CD ")


            rec = New DataSet
            retCom01Err = gcnnMain.ExecuteAdapter(sql.ToString, rec)

            Select Case retCom01Err
                Case Is = Com01Err.Ok

                    ''最終支払締日を配列に登録
                    For mm = 0 To rec.Tables(0).Rows.Count - 1
                        wkSih.Initialize()

                        wkSih.SIHSK_CD = CStr(rec.Tables(0).Rows(mm)("SIHSK_CD")).Trim
                        wkSih.SIME_YMD = CStr(rec.Tables(0).Rows(mm)("MAX_SIH_SIMYMD")).Trim
                        PO_LstSimeYmd.Add(wkSih)
                    Next
                    GetSimeYmd_Sih = CFr_Err_OK

                ' As in GetSimeYmd_Seq, Inv returns success and adds nothing.
                Case Is = Com01Err.Inv
                    'スキップ
                    GetSimeYmd_Sih = CFr_Err_OK
                Case Else
                    PO_ErrMsg = "マスタの締日の取得に失敗しました" & vbCrLf & strErrMsg
                    Exit Function
            End Select


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf & st.GetMethod.ReflectedType.ToString _
                    & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                If Not rec Is Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''***********************************************************
    '' <summary>
    '' SQL文字列リテラル用に単一引用符をエスケープする
    '' </summary>
    ''***********************************************************
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        ' Nothing yields an empty string. Otherwise each single quote is doubled, for example AB'C
        ' becomes AB''C, so the value stays inside the quoted SQL or DataTable literal it is
        ' spliced into.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function
End Module
