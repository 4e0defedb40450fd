' Turns contract schedule lines for one billing month into sales slips. GetData runs the query
' from SubMakeSql_Kyk, which is filtered by m_Joken. It loads the rows into the shared
' ContractTable, then drops rows whose contract line already has a sales header. DataUpdate then
' walks ContractTable inside one database transaction. For each row it locks and rereads the
' contract and validates dates, customer, staff and product. It then builds and inserts the slips
' through FncInsert_Uriden or FncInsert_Uriden_MaeSeiq, both of which fill a header with MakeUriHd
' and its lines with MakeUriBd. GetData must run before DataUpdate, and DataUpdate loads
' m_KazeiAll before any MakeUriBd call reads tax rates from it.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System
Imports Microsoft.VisualBasic.FileIO
Imports GrapeCity.Win.Editors

Friend Module ContractBilling

    ''' <summary>
    ''' 検索ボタン Click処理
    ''' </summary>
    ''' <param name="PO_ds">(OUT)取得データ。取得失敗の場合Nothing</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常。0以外=異常</returns>
    Public Function GetData(ByRef PO_ds As DataSet, _
                            ByRef PO_ErrMsg As String) As Integer

        ' Result stays -255 unless the success assignment is reached; every Exit Try path returns
        ' this failure code with PO_ErrMsg explaining why.
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ''データ読込
            Dim lngStatus = gcnnMain.ExecuteAdapter(SubMakeSql_Kyk(), PO_ds, "uri")
            ' A negative status from ExecuteAdapter is a read failure; zero or positive statuses
            ' fall through to the row-count check below.
            If lngStatus < 0 Then
                PO_ErrMsg = "契約データの読み込みに失敗しました"
                Exit Try
            End If

            '契約データが取得できた場合、処理対象契約データの選別処理を行う
            ContractTable = PO_ds.Tables("uri")
            ' An empty result is a normal outcome: it returns 0 with ContractTable set to the
            ' empty table and skips the per-row lookups entirely.
            If ContractTable.Rows.Count = 0 Then
                lngRtn = 0
                Exit Try
            End If
            ' The removal step writes its own message into PO_ErrMsg, so only the exit is needed
            ' here; ContractTable may already be partly filtered when this fails.
            If SetData_SakuseiZumiRemove(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            lngRtn = 0
        Catch ex As Exception
            ' A fresh StackTrace taken inside the Catch has frame 0 at this method, so the message
            ' ends with this module's type and the method name after the exception text.
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        ' Nothing becomes an empty string, so the caller still produces a well-formed empty SQL
        ' literal.
        If value Is Nothing Then
            Return ""
        End If
        ' Doubles each single quote so the value stays inside its quoted literal, for example ab'c
        ' becomes ab''c.
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the contract-line query from gstrKaiCd and the three fields of m_Joken, so m_Joken
    ''' must be filled before GetData is called.
    ''' </summary>
    Public Function SubMakeSql_Kyk() As String
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0

        sbSql.AppendLine("SELECT")
        sbSql.AppendLine(" B.DATA_NO,")
        sbSql.AppendLine(" B.KYK_NO,")
        sbSql.AppendLine(" B.MEI_SEQ,")
        sbSql.AppendLine(" B.LINE_NO,")
        sbSql.AppendLine(" B.URI_YMD,")
        sbSql.AppendLine(" B.YOTEI_SUR,")
        sbSql.AppendLine(" B.YOTEI_TANKA,")
        sbSql.AppendLine(" B.YOTEI_KIN,")
        sbSql.AppendLine(" B.YOTEI_GENTANKA,")
        sbSql.AppendLine(" B.SOUKO_CD,")
        sbSql.AppendLine(" B.BIKOU,")
        ' Header and customer columns are wrapped in IsNull so DataUpdate's CStr and CInt calls on
        ' TOKSK_CD, HIN_CD and CNTER never meet DBNull.
        sbSql.AppendLine(" IsNull(H.KYK_YMD, '') AS KYK_YMD, ")
        sbSql.AppendLine(" IsNull(H.TOKSK_CD, '') AS TOKSK_CD, ")
        sbSql.AppendLine(" IsNull(H.HIN_CD, '') AS HIN_CD, ")
        sbSql.AppendLine(" IsNull(H.HIN_NM1, '') AS HIN_NM1, ")
        sbSql.AppendLine(" IsNull(H.SEQSK_CD, '') AS SEQSK_CD, ")
        sbSql.AppendLine(" IsNull(H.KAISU, 0) AS KAISU, ")
        sbSql.AppendLine(" IsNull(H.CNTER, 0) AS CNTER, ")
        sbSql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")

        sbSql.AppendLine("FROM")
        sbSql.AppendLine(" D46_KYK_BD AS B ")

        ' Although these are LEFT JOINs, the WHERE conditions on H columns are not true when the
        ' header is missing, so body rows without a matching header are dropped.
        sbSql.AppendLine(" LEFT JOIN D45_KYK_HD AS H ON ")
        sbSql.AppendLine("   H.DATA_NO = B.DATA_NO AND  ")
        sbSql.AppendLine("   H.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

        sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sbSql.AppendLine("   TK.TOKSK_CD = H.TOKSK_CD AND  ")
        sbSql.AppendLine("   TK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

        sbSql.AppendLine("WHERE")
        ' Each optional condition ends with AND, and the fixed company condition closes the chain,
        ' so the clause stays valid whether or not the optional parts are appended.
        sbSql.AppendLine(" H.KYK_YMD <> '' AND ")
        sbSql.AppendLine(" H.KYK_URI_TYPE_FL= " & CInt(m_Joken.KykUriTypeFl) & " AND ")
        ' Rows match when KeijoYm equals the first six characters of URI_YMD, so KeijoYm must be
        ' given in exactly that leading-characters form.
        sbSql.AppendLine(" LEFT(B.URI_YMD,6) = '" & SqlText(m_Joken.KeijoYm) & "' AND ")
        sbSql.AppendLine(" B.STOP_FL = 0 AND ")
        ' An empty TokskCd means no customer filter and every customer of the company is returned.
        If (m_Joken.TokskCd <> "") Then
            sbSql.AppendLine(" H.TOKSK_CD = '" & SqlText(m_Joken.TokskCd) & "' AND")
        End If
        ' Only the TeikiUri search also requires the customer to be flagged SiyoOn; the MaeSieq
        ' search leaves customer usage unfiltered here.
        If m_Joken.KykUriTypeFl = genmKykUriTypeFl.TeikiUri Then
            sbSql.AppendLine(" TK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ")
        End If
        sbSql.AppendLine(" B.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

        ' Sorting by SEQSK_CD and TOKSK_CD keeps rows of one customer next to each other, which
        ' lets DataUpdate's reload-on-change lookups skip repeated master reads.
        sbSql.AppendLine("ORDER BY")
        sbSql.AppendLine(" H.SEQSK_CD ASC, " & _
                         " H.TOKSK_CD ASC, " & _
                         " B.URI_YMD ASC, " & _
                         "H.KYK_NO ASC ")

        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' 既に売上伝票が作成されている契約をContractTableから削除する（売上伝票を作成できない契約なので）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常 0以外=異常</returns>
    Public Function SetData_SakuseiZumiRemove(ByRef PO_ErrMsg As String) As Integer

        Dim lngRtn As Integer = -255
        Dim sbSql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            ' Walking from the last row down means RemoveAt only shifts rows already visited. For
            ' example, removing row 2 of 4 moves row 3 to index 2, which has already been checked.
            For ii As Integer = ContractTable.Rows.Count - 1 To 0 Step -1

                ' DATA_NO and MEI_SEQ identify one contract line; MakeUriHd copies them into
                ' KYK_DATA_NO and KYK_MEI_SEQ of each slip it builds, which is what this lookup
                ' matches.
                Dim intDataNo As Integer = CInt(ContractTable.Rows(ii)("DATA_NO"))
                Dim intMeiSeq As Integer = CInt(ContractTable.Rows(ii)("MEI_SEQ"))

                '選択した契約内容で売上データが既に作成されているか調べる
                sbSql.Length = 0
                sbSql.AppendLine("SELECT DATA_NO FROM ")
                sbSql.AppendLine(" D11_URI_HD AS D11 ")
                sbSql.AppendLine("WHERE ")
                sbSql.AppendLine(" D11.KYK_DATA_NO = " & intDataNo & " AND ")
                sbSql.AppendLine(" D11.KYK_MEI_SEQ = " & intMeiSeq & " AND ")
                sbSql.AppendLine(" D11.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

                ' A new DataSet per row keeps results of earlier lookups out of this row's status.
                Dim ds As New DataSet
                Dim lngSts As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "")
                ' One failed lookup aborts the whole pass, leaving rows below this index
                ' unchecked.
                If lngSts < 0 Then
                    PO_ErrMsg = "売上データの読み込みに失敗しました"
                    Exit Try
                End If
                'データが存在する場合は一覧の表示対象から外す
                If lngSts = 0 Then
                    ' A status of 0, which the code treats as a sales header found for this line,
                    ' removes the row so DataUpdate will not bill it again.
                    ContractTable.Rows.RemoveAt(ii)
                End If
            Next ii

            ' Reached only after every row was checked.
            lngRtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn
    End Function

    ''' <summary>
    ''' Tax-category table filled by FK14_SetKazeiInfo at the start of DataUpdate and read by
    ''' FK14_GetZeirit in MakeUriBd; until DataUpdate has loaded it, it holds whatever was last
    ''' loaded or Nothing.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    ''' <summary>
    ''' データ更新
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常終了。0以外=異常あり</returns>
    Public Function DataUpdate(ByRef PO_ErrMsg As String) As Integer

        ' Errors from any row leave this at -255 or at a lock status, and the Finally block then
        ' rolls back every slip inserted for earlier rows in the same run.
        Dim lngRtn As Integer = -255
        ' True only while a transaction opened here is still uncommitted; the Finally block uses
        ' it to decide on rollback.
        Dim flgTran As Boolean = False
        Dim lngSts As Integer

        Dim strSvrDateTime As String, saiWrnMsg As String

        ' The record variables below act as one-entry caches. Customer, staff and product masters
        ' are reread only when the current row's code differs from the one loaded for the previous
        ' row.
        Dim kykHd As New CLS_D45_Kyk.gtypKykHd   '読み込んでそのまま更新する契約Hdデータ
        Dim kykHdAll As New CLS_D45_Kyk.gtypKykHd   '前受計上する場合、予定行全部を取得する
        Dim tokskInfo As New CLS_M32_Toksk.gtypToksk
        Dim tokskInfoOya As New CLS_M32_Toksk.gtypToksk
        Dim simeArgs As New gtypSimeYmdChkArgs
        Dim hinInfo As New gtypHin_Rec
        Dim tantoInfo As New gtypTanto_Rec

        Try
            PO_ErrMsg = ""

            saiWrnMsg = ""
            tokskInfo.Initialize(False)
            tokskInfoOya.Initialize(False)
            simeArgs.Initialize()
            hinInfo.Initialize()
            tantoInfo.Initialize()

            '更新時刻設定
            strSvrDateTime = gcnnMain.GetSvrTime(False)

            ' Tax categories are loaded before the transaction starts, so a failure here needs no
            ' rollback; status 15 is given a specific message.
            lngSts = FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            If lngSts <> 0 Then
                If lngSts = 15 Then
                    PO_ErrMsg = "システムエラーです。（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            'トランザクション開始
            If gcnnMain.BeginTrans <> 0 Then
                ' Failing to begin leaves flgTran False, so the Finally block will not try to roll
                ' back.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From here on any exit without success triggers RollBack in the Finally block.
            flgTran = True

            ' Rows are processed in ContractTable order and the first failure stops the run, so
            ' either every row in the table gets its slips or none are kept.
            For ii As Integer = 0 To ContractTable.Rows.Count - 1
                With ContractTable.Rows(ii)
                    Dim intDataNo As Integer = CInt(.Item("DATA_NO"))
                    Dim intCnter As Integer = CInt(.Item("CNTER"))

                    Dim intMeiSeq As Integer = CInt(.Item("MEI_SEQ"))

                    '契約伝票更新処理（Lock_D45_KYK_HD）
                    lngSts = ContractData.Lock_D45_KYK_HD(gstrKaiCd, intDataNo, PO_ErrMsg, intCnter)
                    ' For statuses -150 and -100 the status itself becomes the return value and
                    ' the message tells the user to cancel and search again. Any other nonzero
                    ' status exits with -255 and the callee's message.
                    If (lngSts = -150) OrElse (lngSts = -100) Then '"NG"
                        lngRtn = lngSts
                        PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "契約No[" & CStr(.Item("KYK_NO")) & "]の処理でエラーが発生しました" & vbCrLf & "「取消」ボタンから現在の検索を取消してもう一度検索してください"
                        Exit Try
                    ElseIf lngSts <> 0 Then
                        Exit Try
                    End If

                    '更新する契約を読み込む
                    kykHd = New CLS_D45_Kyk.gtypKykHd
                    ' Passing the row's MEI_SEQ loads the contract with the line being billed in
                    ' Bd(0); all later checks and slip building read Bd(0) as that line.
                    kykHd.Initialize()
                    lngSts = ContractData.GetOneDenpyo(CInt(.Item("DATA_NO")), kykHd, PO_ErrMsg, False, intMeiSeq)
                    ' Status 15 is the not-found case and gets a message naming the contract;
                    ' other statuses keep the callee's message.
                    If lngSts <> 0 Then
                        If lngSts = 15 Then
                            PO_ErrMsg = "契約伝票が取得できませんでした。（契約No＝" & CStr(.Item("KYK_NO")) & ")"
                        End If
                        Exit Try
                    End If

                    '入力可能年月範囲内かチェック
                    If (gunyINP_MIN_YMD.Trim <> "" AndAlso kykHd.Bd(0).URI_YMD < gunyINP_MIN_YMD) OrElse _
                        (gunyINP_MAX_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < kykHd.Bd(0).URI_YMD) Then
                        ' The check is skipped for a bound that is blank. It compares strings, so
                        ' URI_YMD and the bounds must share the same fixed-width format for the
                        ' order to hold.
                        PO_ErrMsg = "売上日が入力可能年月日の範囲外のため、売上伝票を作成できません。（契約No＝" & kykHd.KYK_NO & ")"
                        Exit Try
                    End If

                    ' Advance-billing contracts must be billed in line order, so the full line
                    ' list is read again with -1 to inspect earlier lines.
                    If m_Joken.KykUriTypeFl = genmKykUriTypeFl.MaeSieq Then
                        '前受計上の場合、予定行全部を取得するための読込
                        '契約伝票を読み込み
                        kykHdAll = New CLS_D45_Kyk.gtypKykHd
                        kykHdAll.Initialize()
                        ' kykHdAll is separate from kykHd so the single-line record passed to slip
                        ' creation is not replaced.
                        lngSts = ContractData.GetOneDenpyo(CInt(.Item("DATA_NO")), kykHdAll, PO_ErrMsg, False, -1)
                        If lngSts <> 0 Then
                            If lngSts = 15 Then
                                PO_ErrMsg = "契約伝票（全予定行）が取得できませんでした。（契約No＝" & kykHd.KYK_NO & ")"
                            End If
                            Exit Try
                        End If

                        '対象とする売上日以前の伝票が未作成の場合、エラー
                        For iii As Integer = 1 To kykHd.Bd(0).LINE_NO - 1
                            ' Checks entries 0 through LINE_NO-2 of the full list; for LINE_NO 3
                            ' it requires Bd(0) and Bd(1) to carry a nonzero URI_DATA_NO, and for
                            ' LINE_NO 1 the loop does not run.
                            If kykHdAll.Bd(iii - 1).URI_DATA_NO = 0 Then
                                PO_ErrMsg = "前受請求の契約伝票は売上日順に売上伝票を作成する必要があります。今回作成する売上日以前の予定の売上伝票がまだ作成されていません。" & _
                                            vbCrLf & _
                                            vbCrLf & _
                                            "先に今回売上作成するよりも前の売上日の売上伝票を作成してください。（契約No=" & kykHd.KYK_NO & ")"
                                Exit Try
                            End If
                        Next
                    End If

                    ' The customer master is reread only when the code changes. The usage check
                    ' and closing-date check below sit inside this block, so they run once per run
                    ' of consecutive rows with the same customer.
                    If tokskInfo.CD.Trim <> CStr(.Item("TOKSK_CD")).Trim Then
                        '得意先マスタのデータ取得が必要ならば取得
                        lngSts = m_clsToksk.GetOneToksk(CStr(.Item("TOKSK_CD")), PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                        ' On success both the customer record and tokskInfoOya are refreshed;
                        ' tokskInfoOya supplies the closing arguments and SEIQ_KAKUTEI_YMD used
                        ' below.
                        If lngSts = 0 Then
                            tokskInfo = m_clsToksk.myData   '得意先マスタのレコードを取得
                            tokskInfoOya = m_clsToksk.OyaData
                        ElseIf lngSts = 15 Then
                            PO_ErrMsg = "契約伝票の得意先が得意先マスタにありませんでした。得意先ｺｰﾄﾞ=" & CStr(.Item("TOKSK_CD"))
                            Exit Try
                        Else
                            Exit Try
                        End If
                        '使用区分をチェック
                        If tokskInfo.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            ' The message uses the contract's TOKSK_RM, so it names the customer
                            ' as stored on the contract.
                            PO_ErrMsg = kykHd.TOKSK_RM & "は使用区分が「使用する」に設定されていないため売上伝票を作成できません。" & vbCrLf & "得意先登録で使用区分の設定を変更して下さい。"
                            Exit Try
                        End If

                        ' simeArgs is rebuilt from tokskInfoOya each time the customer changes and
                        ' is then passed to MakeUriHd for the slip's closing date.
                        simeArgs = New gtypSimeYmdChkArgs
                        m_clsToksk.SetSimeYmdChkArgs(tokskInfoOya, simeArgs)

                        ' Only TeikiUri contracts compute a closing date; MaeSieq slips get a
                        ' blank SIME_YMD in MakeUriHd, so no confirmed-billing check is made for
                        ' them here.
                        If kykHd.KYK_URI_TYPE_FL = genmKykUriTypeFl.TeikiUri Then
                            Dim nextSime As String = ""
                            FK01_CalcSimeYmd(kykHd.Bd(0).URI_YMD, tokskInfo.SIME_TYPE, simeArgs.SIME_YMD, simeArgs.KET_MD, nextSime)
                            ' Plain string comparison: a closing date equal to or earlier than the
                            ' confirmed date is refused.
                            If nextSime.Trim <= tokskInfoOya.SEIQ_KAKUTEI_YMD.Trim Then
                                PO_ErrMsg = kykHd.TOKSK_RM & "は請求確定済みのため" & Com06_DayFmt(Com06_99toDD(tokskInfoOya.SEIQ_KAKUTEI_YMD)) & "以前の締日の売上伝票を作成できません"
                                Exit Try
                            End If
                        End If
                    End If
                    ' Staff is keyed on the customer's EIG_TNT_CD, so it is reread whenever that
                    ' code differs from the staff record already held; the result is copied from
                    ' the global gusrFK02_Tanto.
                    If tantoInfo.TAN_CD.Trim <> tokskInfo.EIG_TNT_CD.Trim Then
                        '担当者情報が必要な場合、取得
                        lngSts = FK02_Search_Tanto(tokskInfo.EIG_TNT_CD.Trim, False, FK02Siyokbn.SiyoAll, "", "")
                        If lngSts <> 0 Then
                            PO_ErrMsg = "担当者情報が取得できませんでした。担当者ｺｰﾄﾞ=" & tokskInfo.EIG_TNT_CD
                            Exit Try
                        End If
                        tantoInfo = gusrFK02_Tanto
                    End If
                    ' The product master is reread only when HIN_CD changes and is copied from the
                    ' global gusrFK02_Hin.
                    If hinInfo.HIN_CD.Trim <> CStr(.Item("HIN_CD")).Trim Then
                        '商品の情報が必要な場合、取得
                        lngSts = FK02_Search_Hin(CStr(.Item("HIN_CD")).Trim, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
                        If lngSts <> 0 Then
                            PO_ErrMsg = "商品情報が取得できませんでした。商品ｺｰﾄﾞ=" & CStr(.Item("HIN_CD"))
                            Exit Try
                        End If
                        hinInfo = gusrFK02_Hin
                        ' For TeikiUri, a product with ZAIKO_YOUHI = 1 needs a warehouse on the
                        ' contract line itself; MakeUriBd copies that SOUKO_CD into the sales
                        ' line.
                        If m_Joken.KykUriTypeFl = genmKykUriTypeFl.TeikiUri AndAlso _
                           hinInfo.ZAIKO_YOUHI = 1 AndAlso _
                           kykHd.Bd(0).SOUKO_CD.Trim = "" Then
                            '契約の明細行自体に倉庫コードが無ければ、在庫管理する商品の売上は作成できない
                            PO_ErrMsg = "在庫管理する商品ですが契約伝票で倉庫が指定されていません。契約No=" & kykHd.KYK_NO & _
                                        "、商品ｺｰﾄﾞ=" & CStr(.Item("HIN_CD"))
                            Exit Try
                        End If
                    End If

                    ' The search condition, not the contract record, chooses the path; the query
                    ' limits rows to that same KYK_URI_TYPE_FL, so the two agree.
                    If m_Joken.KykUriTypeFl = genmKykUriTypeFl.TeikiUri Then
                        '通常契約の場合
                        lngSts = FncInsert_Uriden(kykHd, tokskInfo, simeArgs, tantoInfo, hinInfo, strSvrDateTime, saiWrnMsg, PO_ErrMsg)
                        If lngSts < 0 Then
                            Exit Try
                        End If
                    Else
                        '前受計上の場合
                        lngSts = FncInsert_Uriden_MaeSeiq(kykHd, tokskInfo, simeArgs, tantoInfo, hinInfo, strSvrDateTime, saiWrnMsg, PO_ErrMsg)
                        If lngSts < 0 Then
                            Exit Try
                        End If
                    End If

                End With
            Next ii

            '更新成功なため、コミットする
            gcnnMain.Commit()
            ' Cleared right after Commit so the Finally block cannot roll back committed work.
            flgTran = False

            ' Success is set after the commit, so an exception thrown by Commit still leaves -255.
            lngRtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs for both Exit Try and exceptions; any nonzero result with an open transaction
            ' undoes all inserts of this run.
            If lngRtn <> 0 And flgTran = True Then
                '更新失敗なのでロールバックする
                gcnnMain.RollBack()
                flgTran = False
            End If
        End Try

        ' 0 on full success; otherwise -255 or the lock status from the lock step.
        Return lngRtn

    End Function

    ''' <summary>
    ''' 通常契約の売上データ作成処理
    ''' </summary>
    ''' <param name="PI_kykHd">契約伝票</param>
    ''' <param name="PI_tokskInfo">作成対象になっている得意先レコード</param>
    ''' <param name="PI_simeArgs">呼出し側で売上日を締め年月日付きで確定せず、計上日時点で知った時点で改めて算出する場合の計算に必要なパラメータ情報を取得する場合に使用</param>
    ''' <param name="PI_tantoInfo">作成対象になっている担当者レコード</param>
    ''' <param name="PI_hinInfo">作成対象になっている商品レコード。在庫管理する商品でない場合はNothing可能</param>
    ''' <param name="PI_mntYmd">F51_KNR_TNYのKEIJO_YMD。Insert時にF51_KNR_TNYに追加するインサート処理に渡す。内容は計上日時点</param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ格納場所。Insert処理が複数回行われる度に呼び出し側で初期化してChrW(13) & ChrW(10) & ChrW(13) & ChrW(10)を連結してPO_ErrMsgへ格納</param>
    ''' <param name="PO_ErrMsg">エラー時に返却するエラーメッセージ</param>
    ''' <returns>0以上=正常。負数＝異常</returns>
    ''' <remarks>PO_ErrMsgにはエラー発生場所のタイトル等は格納せず、エラー旨とする</remarks>
    Private Function FncInsert_Uriden(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd, _
                                      ByRef PI_tokskInfo As CLS_M32_Toksk.gtypToksk, _
                                      ByRef PI_simeArgs As gtypSimeYmdChkArgs, _
                                      ByRef PI_tantoInfo As gtypTanto_Rec, _
                                      ByRef PI_hinInfo As gtypHin_Rec, _
                                      ByVal PI_mntYmd As String, _
                                      ByRef PO_SaiWrnMsg As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Builds one credit slip for the whole scheduled line. The amount passed to MakeUriHd is
        ' 0, because for TeikiUri contracts MakeUriBd takes YOTEI_KIN and YOTEI_TANKA from the
        ' contract instead.
        Dim lngRtn As Integer = -255
        Dim uriHd As New CLS_D11_Uri.gtypUriHd      '作成する売上伝票（Hdのみ使用。Bd(0)に作成した売上伝票の明細が返ってくる）
        Dim lngSts As Integer

        Try
            PO_ErrMsg = ""
            '※GetData以降で売上作成に必要な契約データを用意する場合

            '売上HDを作成   ※GetData以降で売上データを作成する場合
            lngSts = MakeUriHd(PI_kykHd, PI_tokskInfo, PI_simeArgs, PI_tantoInfo, PI_hinInfo, True, 0, uriHd, PO_ErrMsg)
            ' A failed build stops before any insert, so nothing is written for this row.
            If lngSts < 0 Then
                Exit Try
            End If

            '売上データを登録   ※GetData以降で売上データを作成する場合
            lngSts = m_clsUri.InsertOneDenpyo(uriHd, PI_mntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
            ' Insert warnings go to PO_SaiWrnMsg, which DataUpdate passes to every row in the run.
            If lngSts < 0 Then
                Exit Try
            End If

            ' Success is returned only after the insert.
            lngRtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn
    End Function

    ''' <summary>
    ''' 前受計上契約の売上データ作成処理
    ''' </summary>
    ''' <param name="PI_kykHd">契約伝票</param>
    ''' <param name="PI_tokskInfo">作成対象になっている得意先レコード</param>
    ''' <param name="PI_simeArgs">呼出し側で売上日を締め年月日付きで確定せず、計上日時点で知った時点で改めて算出する場合の計算に必要なパラメータ情報を取得する場合に使用</param>
    ''' <param name="PI_tantoInfo">作成対象になっている担当者レコード</param>
    ''' <param name="PI_hinInfo">作成対象になっている商品レコード。在庫管理する商品でない場合はNothing可能</param>
    ''' <param name="PI_mntYmd">F51_KNR_TNYのKEIJO_YMD。Insert時にF51_KNR_TNYに追加するインサート処理に渡す。内容は計上日時点</param>
    ''' <param name="PO_SaiWrnMsg">警告メッセージ格納場所。Insert処理が複数回行われる度に呼び出し側で初期化してChrW(13) & ChrW(10) & ChrW(13) & ChrW(10)を連結してPO_ErrMsgへ格納</param>
    ''' <param name="PO_ErrMsg">エラー時に返却するエラーメッセージ</param>
    ''' <returns>0以上=正常。負数＝異常</returns>
    ''' <remarks>PO_ErrMsgにはエラー発生場所のタイトル等は格納せず、エラー旨とする</remarks>
    Private Function FncInsert_Uriden_MaeSeiq(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd, _
                                              ByRef PI_tokskInfo As CLS_M32_Toksk.gtypToksk, _
                                              ByRef PI_simeArgs As gtypSimeYmdChkArgs, _
                                              ByRef PI_tantoInfo As gtypTanto_Rec, _
                                              ByRef PI_hinInfo As gtypHin_Rec, _
                                              ByVal PI_mntYmd As String, _
                                              ByRef PO_SaiWrnMsg As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Splits the scheduled amount into a cash slip covered by the billing party's advance
        ' balance and a credit slip for the rest. Either slip, or both, may be created.
        Dim lngRtn As Integer = -255
        Dim uriHd As New CLS_D11_Uri.gtypUriHd          '作成する現金売上（Hd）
        Dim uriHd2 As New CLS_D11_Uri.gtypUriHd         '作成する売掛売上（Hd）
        Dim lngSts As Integer

        Try
            PO_ErrMsg = ""

            '作成する売上額を求める
            '現金分を求める
            Dim dcmGenkin As Decimal
            Dim dcmUriage As Decimal
            Dim uriSumiKin As Decimal
            ' Both headers start initialized so the credit branch can test uriHd.Bd.Count even
            ' when no cash slip is built.
            uriHd.Initialize()
            uriHd2.Initialize()
            ' The balance is read for the billing party (SEQSK_CD) up to this line's sales date.
            lngSts = Read_Maezan(PI_tokskInfo.SEQSK_CD, PI_kykHd.Bd(0).URI_YMD, dcmGenkin, PO_ErrMsg)
            ' A balance read failure exits before any slip is built.
            If lngSts < 0 Then
                Exit Try
            End If

            ' Only the final installment of a multi-installment contract needs the tax already
            ' posted. Single-installment contracts leave uriSumiKin at 0, so their final tax
            ' equals the contract's IKKATUZEI.
            If PI_kykHd.KAISU <> 1 AndAlso _
               PI_kykHd.KAISU = PI_kykHd.Bd(0).LINE_NO Then
                lngSts = Read_UriSumiKin(PI_kykHd.DATA_NO, uriSumiKin, PO_ErrMsg)
                If lngSts < 0 Then
                    Exit Try
                End If
            End If

            '現金売上作成が必要ならば
            If dcmGenkin > 0 Then
                ' The cash amount is the smaller of balance and scheduled amount. With a balance
                ' of 30000 and YOTEI_KIN 50000, cash is 30000 and credit is 20000; with a balance
                ' of 80000, cash is 50000 and no credit slip is made.
                If dcmGenkin <= PI_kykHd.Bd(0).YOTEI_KIN Then
                    dcmUriage = dcmGenkin
                Else
                    dcmUriage = PI_kykHd.Bd(0).YOTEI_KIN
                End If
                '売上HDを作成   ※GetData以降で売上データを作成する場合
                lngSts = MakeUriHd(PI_kykHd, PI_tokskInfo, PI_simeArgs, PI_tantoInfo, PI_hinInfo, False, dcmUriage, uriHd, PO_ErrMsg)
                ' The cash header is passed False, so MakeUriHd sets GENKAKE_FL to Mae and
                ' MakeUriBd uses the cash division codes.
                If lngSts < 0 Then
                    Exit Try
                End If
                ' On the last installment fully covered by cash, the tax is forced so posted taxes
                ' add up to the contract's IKKATUZEI. For example, IKKATUZEI 3000 with 2000
                ' already posted gives 1000 here.
                If PI_kykHd.KAISU = PI_kykHd.Bd(0).LINE_NO AndAlso _
                   PI_kykHd.Bd(0).YOTEI_KIN = dcmUriage Then
                    '今回作成額と契約額が一致し、かつ、最終行の場合、売上額を吸収するよう最終行の消費税額調整
                    lngSts = SetMaeSeiqLastZei(uriHd, PI_kykHd.IKKATUZEI - uriSumiKin, PO_ErrMsg)
                    If lngSts < 0 Then
                        Exit Try
                    End If
                End If
                '売上データを登録   ※GetData以降で売上データを作成する場合
                lngSts = m_clsUri.InsertOneDenpyo(uriHd, PI_mntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                ' The cash slip is inserted before the credit slip is built, so the credit branch
                ' can read the cash slip's computed tax.
                If lngSts < 0 Then
                    Exit Try
                End If
            End If

            '売掛売上作成が必要ならば
            If PI_kykHd.Bd(0).YOTEI_KIN - dcmUriage > 0 Then
                '売掛売上の売上額は契約の売上額から現金売上額を引いたもの
                '売上HDを作成   ※GetData以降で売上データを作成する場合
                lngSts = MakeUriHd(PI_kykHd, PI_tokskInfo, PI_simeArgs, PI_tantoInfo, PI_hinInfo, True, PI_kykHd.Bd(0).YOTEI_KIN - dcmUriage, uriHd2, PO_ErrMsg)
                ' The credit header is passed True with the remaining amount, which MakeUriBd uses
                ' as KIN and divides by quantity for TANKA.
                If lngSts < 0 Then
                    Exit Try
                End If
                ' On the last installment the credit slip takes the contract tax minus the cash
                ' slip's tax and the tax already posted. For example, 3000 - 600 - 2000 = 400.
                If PI_kykHd.KAISU = PI_kykHd.Bd(0).LINE_NO Then
                    '売掛売上に関しては、最終回の場合売上額から現金売上の消費税額を引いた分が係る
                    Dim genkinZEI As Decimal = 0
                    ' When no cash slip was built in this call, genkinZEI stays 0.
                    If uriHd.Bd.Count <> 0 Then
                        genkinZEI = uriHd.Bd(0).ZEI
                    End If
                    lngSts = SetMaeSeiqLastZei(uriHd2, PI_kykHd.IKKATUZEI - genkinZEI - uriSumiKin, PO_ErrMsg)
                    If lngSts < 0 Then
                        Exit Try
                    End If
                End If
                '売上データを登録   ※GetData以降で売上データを作成する場合
                lngSts = m_clsUri.InsertOneDenpyo(uriHd2, PI_mntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                ' The credit slip is inserted in the same transaction as the cash slip, so a
                ' failure here is rolled back together with it by DataUpdate.
                If lngSts < 0 Then
                    Exit Try
                End If
            End If

            ' Reached only when each needed slip was built and inserted.
            lngRtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn
    End Function

#Region "売上データ作成処理"
    ''' <summary>
    ''' 売上データ作成
    ''' </summary>
    ''' <param name="PI_isKake">True:掛け売上 False:現金売上</param>
    ''' <param name="PI_uriKin">売上額。PI_isKake=Trueの場合のみ使用</param>
    ''' <returns>0以上=正常。負数＝異常</returns>
    Public Function MakeUriHd(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd, _
                              ByRef PI_tokskInfo As CLS_M32_Toksk.gtypToksk, _
                              ByRef PI_simeArgs As gtypSimeYmdChkArgs, _
                              ByRef PI_tantoInfo As gtypTanto_Rec, _
                              ByRef PI_hinInfo As gtypHin_Rec, _
                              ByVal PI_isKake As Boolean, _
                              ByVal PI_urikin As Decimal, _
                              ByRef PO_uriHd As CLS_D11_Uri.gtypUriHd, _
                              ByRef PO_ErrMsg As String) As Integer

        ' Fills a new, unsaved sales header from the contract, customer, staff and closing
        ' arguments, then appends the lines through MakeUriBd. PI_urikin is passed on unchanged
        ' and is used by MakeUriBd only for non-TeikiUri contracts.
        Dim lngRtn As Integer = -255
        Dim lngSts As Integer
        Try
            PO_ErrMsg = ""
            ' The header is reset first because callers reuse the same variable.
            PO_uriHd.Initialize()

            ' DATA_NO 0 together with KousinSiji Add marks the header as a new slip for
            ' InsertOneDenpyo.
            PO_uriHd.DATA_NO = 0
            PO_uriHd.KAISYA_CD = gstrKaiCd
            PO_uriHd.DEN_YMD = PI_kykHd.Bd(0).URI_YMD     '売上計上日（請求取込なのでこの日付）
            PO_uriHd.TAN_CD = PI_tokskInfo.EIG_TNT_CD   '担当者コード
            PO_uriHd.BUKA_CD = PI_tantoInfo.BUKA_CD  '部門コード
            PO_uriHd.JIGYOU_CD = PI_tantoInfo.JIGYOU_CD  '事業コード
            ' A -100 status means the sales date is earlier than the oldest registered fiscal
            ' period; other failures keep no specific message.
            lngSts = FK01_CalcKessanYmd(PO_uriHd.DEN_YMD, PO_uriHd.SETL_YMD)
            If lngSts <> 0 Then
                If lngSts = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "売上日に入力することはできません。"
                End If
                Exit Try
            End If
            ' The month-closing date is derived from the same sales date as the settlement date.
            FK01_CalcMonSimYmd(PO_uriHd.DEN_YMD, PO_uriHd.MON_SIMYMD)
            PO_uriHd.HAIT_YMD = PO_uriHd.DEN_YMD
            ' Slips are created already approved, with the customer's sales staff recorded as
            ' approver.
            PO_uriHd.APPROVAL_FL = genmApprovalFl.EndApprove                          '承認済み
            PO_uriHd.APPROVER_CD = PO_uriHd.TAN_CD    '承認者
            PO_uriHd.TIKU_CD = PI_kykHd.TIKU_CD     '地区
            PO_uriHd.SEQSK_CD = PI_tokskInfo.SEQSK_CD  '請求先コード
            PO_uriHd.TOKSK_CD = PI_kykHd.TOKSK_CD  '得意先コード
            PO_uriHd.TOKSK_NM1 = PI_kykHd.TOKSK_NM1  '得意先名1
            PO_uriHd.TOKSK_NM2 = PI_kykHd.TOKSK_NM2  '得意先名2
            PO_uriHd.GOTANTOU = PI_kykHd.GOTANTOU  '御担当
            ' GENKAKE_FL set here is what MakeUriBd reads to pick the line division codes for the
            ' item line and the tax line.
            If PI_isKake Then
                PO_uriHd.GENKAKE_FL = genmGenKakeFl.Kake                  '掛け売上
            Else
                PO_uriHd.GENKAKE_FL = genmGenKakeFl.Mae                  '現金売上
            End If
            PO_uriHd.TAX_PROC_FL = PI_kykHd.TAX_PROC_FL                 '消費税処理区分をコピー
            ' Both tax settings must be set before MakeUriBd, which passes them to the line-tax
            ' calculation and uses TAX_PROC_FL to decide on a separate tax line.
            PO_uriHd.TAX_HSU_FL = PI_kykHd.TAX_HSU_FL                   '消費税端数処理区分（得意先）をコピー（MakeUriBd の行別消費税が使う）
            PO_uriHd.JDATA_NO = 0
            PO_uriHd.JYU_NO = ""
            PO_uriHd.TOKSK_TNO = PI_kykHd.TOKSK_TNO
            PO_uriHd.KENMEI = PI_kykHd.KENMEI
            PO_uriHd.NOUNYU_CD = PI_kykHd.NOUNYU_CD
            PO_uriHd.NOUNYU_NM1 = PI_kykHd.NOUNYU_NM1
            PO_uriHd.NOUNYU_NM2 = PI_kykHd.NOUNYU_NM2
            PO_uriHd.POST_NO = PI_kykHd.POST_NO
            PO_uriHd.ADR1 = PI_kykHd.ADR1
            PO_uriHd.ADR2 = PI_kykHd.ADR2
            PO_uriHd.ADR3 = ""
            PO_uriHd.ADR4 = ""
            PO_uriHd.TELNO = PI_kykHd.TELNO
            PO_uriHd.FAXNO = PI_kykHd.FAXNO
            PO_uriHd.NOUNYU_GOTANTOU = ""
            PO_uriHd.BUSYO_CD = PI_kykHd.BUSYO_CD
            PO_uriHd.BUSYO_NM = PI_kykHd.BUSYO_NM
            '締日
            If PI_kykHd.KYK_URI_TYPE_FL = genmKykUriTypeFl.TeikiUri Then
                '定期契約の場合は、売上日から締日を求める
                FK01_CalcSimeYmd(PO_uriHd.DEN_YMD, PI_tokskInfo.SIME_TYPE, PI_simeArgs.SIME_YMD, PI_simeArgs.KET_MD, PO_uriHd.SIME_YMD)
                ' For TeikiUri the closing date is computed from DEN_YMD and the customer's
                ' closing settings, then stored after Com06_DDto99 conversion.
                PO_uriHd.SIME_YMD = Com06_DDto99(PO_uriHd.SIME_YMD)
            Else
                ' Non-TeikiUri slips carry no closing date.
                PO_uriHd.SIME_YMD = ""
            End If
            PO_uriHd.KEIJO_FL = genmKeijoFl.Sumi
            PO_uriHd.TEKI_CD = PI_kykHd.TEKI_CD
            PO_uriHd.TEKI_NM1 = PI_kykHd.TEKI_NM1
            PO_uriHd.TEKI_NM2 = PI_kykHd.TEKI_NM2
            ' KYK_DATA_NO and KYK_MEI_SEQ tie the slip back to the contract line.
            ' SetData_SakuseiZumiRemove finds already-billed lines through these same columns.
            PO_uriHd.KYK_DATA_NO = PI_kykHd.DATA_NO            '契約伝票の内部管理番号。後更新用。
            PO_uriHd.KYK_NO = PI_kykHd.KYK_NO               '契約Hdのデータをコピー
            PO_uriHd.KYK_URI_TYPE_FL = PI_kykHd.KYK_URI_TYPE_FL  '契約Hdのデータをコピー
            '契約明細行明細行SEQは、売上明細行にコピー
            PO_uriHd.KYK_MEI_SEQ = PI_kykHd.Bd(0).MEI_SEQ
            PO_uriHd.MEMO = PI_kykHd.MEMO                   '契約Hdのデータをコピー
            PO_uriHd.CHECK_FL = 0      '（確認済み）  0 => 未済
            PO_uriHd.DEN_FL = 0        '000（納品書チェック） 0 => 未済
            PO_uriHd.OKURI_FL = 0      '0（送り状チェック）　0 => 未済
            PO_uriHd.RABEL_FL = 0      '0（ラベルチェック）　0 => 未済
            PO_uriHd.PACKLIST_FL = 0   '0（パックリストチェック）　0 => 未済
            PO_uriHd.INVOICE_FL = 0    '0（インボイスチェック）　0 => 未済
            PO_uriHd.TENSO_FL = genmTensoFl.Mi
            PO_uriHd.SEIQ_FL = 0       '0 => 未請求
            PO_uriHd.IMPORT_FL = 0

            PO_uriHd.CNTER_Jyu = 0
            PO_uriHd.CNTER_Tok = -1
            PO_uriHd.INPMAN = gstrInpMan
            ' Marks the header for insertion rather than update.
            PO_uriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add            'データの更新区分をセット

            'Line（明細行）Recordを作成
            lngSts = MakeUriBd(PI_kykHd, PI_hinInfo, PI_urikin, PO_uriHd, PO_ErrMsg)
            ' Line-building errors keep MakeUriBd's message and leave this at -255.
            If lngSts < 0 Then
                Exit Try
            End If

            lngRtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return lngRtn

    End Function

    ''' <summary>
    ''' 売上データ作成（明細行）
    ''' </summary>
    ''' <param name="PI_urikin">売上額。契約の明細行で作成されるもののほかにこの関数内で作成される行（消費税行等）がある場合はそれは除く。つまり、この関数内で作成される金額のうち明細行に直接含められるものの額のみが入っている</param>
    Public Function MakeUriBd(ByRef PI_kykHd As CLS_D45_Kyk.gtypKykHd, _
                               ByRef PI_hinInfo As gtypHin_Rec, _
                               ByVal PI_urikin As Decimal, _
                               ByRef PO_uriHd As CLS_D11_Uri.gtypUriHd, _
                               ByRef PO_ErrMsg As String) As Integer


        ' Appends one item line and, in outside-tax modes with a nonzero rate, one tax line to
        ' PO_uriHd.Bd. SetMaeSeiqLastZei relies on that layout, with the item at Bd(0) and the tax
        ' line at Bd(1).
        Dim lngRtn As Integer = -255
        Dim uriBd As New CLS_D11_Uri.gtypUriBd          '作成する売上伝票

        Try
            PO_ErrMsg = ""
            uriBd.Initialize()
            uriBd.MEI_SEQ = 1
            uriBd.LINE_NO = 1
            ' The division code follows the GENKAKE_FL set by MakeUriHd: 510 for credit and 530
            ' otherwise.
            If PO_uriHd.GENKAKE_FL = genmGenKakeFl.Kake Then
                uriBd.DENKU_CD = "510"
            Else
                uriBd.DENKU_CD = "530"
            End If
            uriBd.JDATA_NO = 0
            uriBd.JYU_NO = ""
            uriBd.JMEI_SEQ = 0
            uriBd.KYK_DATA_NO = PI_kykHd.DATA_NO
            uriBd.KYK_NO = PI_kykHd.KYK_NO
            uriBd.KYK_URI_TYPE_FL = PI_kykHd.KYK_URI_TYPE_FL            '契約売上区分
            uriBd.KYK_MEI_SEQ = PI_kykHd.Bd(0).MEI_SEQ               '契約Hdのデータをコピー
            uriBd.SOUKO_CD = PI_kykHd.Bd(0).SOUKO_CD
            uriBd.HIN_CD = PI_kykHd.HIN_CD
            uriBd.HIN_NM1 = PI_kykHd.HIN_NM1
            uriBd.KIKAKU = PI_kykHd.KIKAKU
            uriBd.HIN_SYU_CD = ""
            uriBd.KAZEI_CD = PI_kykHd.KAZEI_CD
            ' The rate is looked up in m_KazeiAll for the line's tax category as of the slip date,
            ' so DataUpdate must have loaded the table first.
            uriBd.ZEIRIT = FK14_GetZeirit(m_KazeiAll, uriBd.KAZEI_CD, PO_uriHd.DEN_YMD)
            uriBd.TANI_JUR = PI_hinInfo.TANI_JUR         '単位重量
            uriBd.SUR = PI_kykHd.Bd(0).YOTEI_SUR
            uriBd.TANI_NM = PI_kykHd.TANI_NM
            ' Weight is unit weight times quantity, rounded with the UpDown mode to
            ' gKetaJUR_SYOSU_DISP decimal places.
            uriBd.JUR = Com07.COM07_RoundDecimal(uriBd.TANI_JUR * uriBd.SUR, gKetaJUR_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
            ' TeikiUri lines copy the scheduled amount and unit price. Other lines use PI_urikin
            ' and derive the unit price by division, so 20000 over quantity 4 gives 5000. A
            ' quantity of 0 raises a divide-by-zero exception, which returns -255.
            If PI_kykHd.KYK_URI_TYPE_FL = genmKykUriTypeFl.TeikiUri Then
                uriBd.KIN = PI_kykHd.Bd(0).YOTEI_KIN
                uriBd.TANKA = PI_kykHd.Bd(0).YOTEI_TANKA
            Else
                uriBd.KIN = PI_urikin
                uriBd.TANKA = Com07.COM07_RoundDecimal(uriBd.KIN / uriBd.SUR, gKetaSUR_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
            End If

            '売上行消費税算出
            FK14_AutoCalc_LineZei(uriBd.KIN, PO_uriHd.TAX_PROC_FL, PO_uriHd.TAX_HSU_FL, uriBd.ZEIRIT, uriBd.ZEIOFF, uriBd.ZEI, "")
            ' For the DenUti mode the computed line tax is also stored as IKKATUZEI; other modes
            ' leave it 0 on the item line.
            If PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                uriBd.IKKATUZEI = uriBd.ZEI
            Else
                uriBd.IKKATUZEI = 0
            End If
            uriBd.GENTANKA = PI_kykHd.Bd(0).YOTEI_GENTANKA
            uriBd.GEN_ZEIOFF = PI_kykHd.Bd(0).YOTEI_GEN_ZEIOFF
            uriBd.GEN_ZEI = 0
            ' Cost equals the contract's tax-exclusive scheduled cost, with cost tax fixed at 0.
            uriBd.GENKA = uriBd.GEN_ZEIOFF
            uriBd.GAI_TANKA = 0
            uriBd.GAI_KIN = 0     'デフォルト値

            uriBd.BIKOU = PI_kykHd.Bd(0).BIKOU
            uriBd.CHECK_MK = 0 '（チェックマーク）

            uriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            uriBd.INPMAN = gstrInpMan
            ' The item line must be added before the tax line so it sits at Bd(0), which the
            ' tax-line block reads.
            PO_uriHd.Bd.Add(uriBd)  '明細追加


            ' Only the two outside-tax modes get a separate tax line, and only when the item's
            ' rate is nonzero. Otherwise the slip has a single line.
            If PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse _
               PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then
                If PO_uriHd.Bd(0).ZEIRIT <> 0 Then
                    '消費税行作成
                    uriBd = New CLS_D11_Uri.gtypUriBd
                    uriBd.Initialize()
                    uriBd.MEI_SEQ = 2
                    ' The tax line uses the fixed gunyTAX_LAST_LINE_NO rather than 2, while its
                    ' sequence is 2.
                    uriBd.LINE_NO = gunyTAX_LAST_LINE_NO       '消費税差異行の行番号は固定
                    If PO_uriHd.GENKAKE_FL = genmGenKakeFl.Kake Then
                        ' Tax-line division codes follow the same credit/cash split as the item
                        ' line: 961 for credit and 981 otherwise.
                        uriBd.DENKU_CD = "961"
                    Else
                        uriBd.DENKU_CD = "981"
                    End If
                    uriBd.KYK_DATA_NO = PI_kykHd.DATA_NO
                    uriBd.KYK_NO = PI_kykHd.KYK_NO
                    uriBd.KYK_URI_TYPE_FL = PI_kykHd.KYK_URI_TYPE_FL            '契約売上区分
                    uriBd.KYK_MEI_SEQ = PI_kykHd.Bd(0).MEI_SEQ               '契約Hdのデータをコピー
                    uriBd.HIN_CD = gunyZEI_CD
                    uriBd.HIN_NM1 = "消費税"
                    uriBd.HIN_SYU_CD = ""
                    uriBd.KAZEI_CD = PO_uriHd.Bd(0).KAZEI_CD
                    uriBd.ZEIRIT = PO_uriHd.Bd(0).ZEIRIT
                    ' The tax line holds the item line's computed tax as IKKATUZEI;
                    ' SetMaeSeiqLastZei later overwrites this on the final installment.
                    uriBd.IKKATUZEI = PO_uriHd.Bd(0).ZEI

                    '更新区分、入力者名、端末名を更新
                    uriBd.INPMAN = gstrInpMan
                    uriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                    '消費税行追加
                    PO_uriHd.Bd.Add(uriBd)

                End If
            End If

            ' Reached only after the line or lines were appended.
            lngRtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn
    End Function
#End Region

#Region "前受残高と仮受残高読み込み"
    ''' <summary>
    ''' 前受残を読み込み
    ''' </summary>
    ''' <returns>0:正常。0以外：異常</returns>
    Public Function Read_Maezan(ByVal PI_seqskCd As String, _
                                ByVal PI_denYmd As String, _
                                ByRef PO_maeZan As Decimal, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Advance balance = the starting amount from M63_SEQSK_ZAN plus ZEIOFF + IKKATUZEI of
        ' posted R14 entries after ST_MAZN_YMD up to PI_denYmd. For example, a start of 10000 with
        ' entries totalling 8000 gives 18000.
        Dim lngRtn As Integer = -255

        Dim sbSql As New System.Text.StringBuilder
        Dim lngSts As Com01Def.Com01Err
        Dim ds As New DataSet

        Try
            PO_ErrMsg = ""
            PO_maeZan = 0
            sbSql.Length = 0

            '-------------------------------
            '開始残高を求める
            '-------------------------------
            sbSql.AppendLine("SELECT IsNull(ST_MAZN_KIN, 0) AS ST_MAZN_KIN ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" M63_SEQSK_ZAN")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" SEQSK_CD = '" & SqlText(PI_seqskCd.Trim) & "' AND ")
            sbSql.AppendLine(" KAISYA_CD ='" & SqlText(gstrKaiCd) & "'")

            ' Stored as table Zandaka in ds; the second query adds table Hassei to the same
            ' DataSet.
            lngSts = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "Zandaka")

            If lngSts < 0 Then
                PO_ErrMsg = "前受残高の読み込みに失敗しました（開始残高）"
                Exit Try
            End If

            ' A missing starting-balance record is treated as an error rather than a zero balance.
            If lngSts = Com01Err.Inv Then
                PO_ErrMsg = "開始残高のレコードがありません（請求先ｺｰﾄﾞ：" & PI_seqskCd.Trim & "）"
                Exit Try
            End If

            ' Only the first returned row is used.
            PO_maeZan = CDec(ds.Tables("Zandaka").Rows(0)("ST_MAZN_KIN"))

            '-------------------------------
            '発生額を求める
            '消費税は入金伝票で発生額は必ず
            '金額+消費税となる
            '同時に計上Flが'1'も条件となる
            '-------------------------------

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" IsNull(SUM(R14.ZEIOFF + R14.IKKATUZEI), 0) AS MAEKIN ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" R14_URINYUKNMAE AS R14")
            sbSql.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            sbSql.AppendLine(" M63.SEQSK_CD = R14.SEQSK_CD AND ")
            sbSql.AppendLine(" M63.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
            sbSql.AppendLine("WHERE ")
            ' The strict less-than excludes entries dated on ST_MAZN_YMD itself, while entries
            ' dated on PI_denYmd are included.
            sbSql.AppendLine(" M63.ST_MAZN_YMD < R14.DEN_YMD AND ")
            sbSql.AppendLine(" R14.DEN_YMD <= '" & SqlText(PI_denYmd) & "' AND ")
            sbSql.AppendLine(" R14.KEIJO_FL = 1 AND")
            sbSql.AppendLine(" R14.SEQSK_CD = '" & SqlText(PI_seqskCd.Trim) & "' AND ")
            sbSql.AppendLine(" R14.KAISYA_CD ='" & SqlText(gstrKaiCd) & "'")

            ' A SUM without GROUP BY yields one row even when nothing matches, and IsNull turns
            ' that into 0.
            lngSts = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "Hassei")

            ' Unlike the first query, any nonzero status fails here.
            If lngSts <> 0 Then
                PO_ErrMsg = "前受残高の読み込みに失敗しました（発生残高）"
                Exit Try
            End If

            '最終前受残額 ＝ 開始残高 + 発生額
            PO_maeZan = PO_maeZan + CDec(ds.Tables("Hassei").Rows(0)("MAEKIN"))
            lngRtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Dispose errors are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

        Return lngRtn

    End Function
#End Region
    ''' <summary>
    ''' 当該契約内容で既に計上されている売上データの一括消費税の合計を取得
    ''' </summary>
    Public Function Read_UriSumiKin(ByVal PI_kykDataNo As Integer, _
                                    ByRef PO_UriSumiZei As Decimal, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Sums IKKATUZEI over every sales line already stored for the contract, across cash and
        ' credit slips and item and tax lines. The advance-billing path subtracts this from the
        ' contract tax on the final installment.
        Dim lngRtn As Integer = -255

        Dim sbSql As New System.Text.StringBuilder
        Dim lngSts As Integer

        Dim ds As New DataSet

        Try
            PO_ErrMsg = ""
            PO_UriSumiZei = 0
            sbSql.Length = 0

            '計上済みD12_URI_BD内で当該契約Noに対し既に作成されている売上伝票にセットされている消費税を集計
            sbSql.AppendLine("SELECT IsNull(SUM(IKKATUZEI), 0) AS IKKATUZEI ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D12_URI_BD ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" KYK_DATA_NO = " & PI_kykDataNo & " AND ")
            sbSql.AppendLine(" KAISYA_CD ='" & SqlText(gstrKaiCd) & "'")

            ' The single aggregate row lands in the first table, read below by index.
            lngSts = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "")

            ' Only negative statuses fail; an empty match still returns one row with 0.
            If lngSts < 0 Then
                PO_ErrMsg = "計上済み売上データの集計に失敗しました"
                Exit Try
            End If

            ' The sum is returned in PO_UriSumiZei; 0 means no tax has been posted for this
            ' contract.
            PO_UriSumiZei = CDec(ds.Tables(0).Rows(0)("IKKATUZEI"))
            lngRtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception

            End Try

        End Try

        Return lngRtn
    End Function

    ''' <summary>
    ''' 前受計上契約で伝票内最終行の消費税を売上伝票作成時に変更
    ''' </summary>
    ''' <param name="PI_zei">最終行に入れる消費税</param>
    Public Function SetMaeSeiqLastZei(ByRef PO_uriHd As CLS_D11_Uri.gtypUriHd, _
                                      ByVal PI_zei As Decimal, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Overwrites the tax of a slip built by MakeUriHd, so it must be called after MakeUriHd
        ' and before InsertOneDenpyo.
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim uriBd As New CLS_D11_Uri.gtypUriBd
            uriBd.Initialize()

            '1行目を更新
            uriBd = PO_uriHd.Bd(0)
            ' The item line always takes the new tax; only the DenUti mode also mirrors it into
            ' IKKATUZEI.
            uriBd.ZEI = PI_zei
            If PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                '一括の場合
                uriBd.IKKATUZEI = uriBd.ZEI
            End If
            ' The edited record is assigned back into Bd(0) so the list holds the updated values.
            PO_uriHd.Bd(0) = uriBd

            ' In outside-tax modes, Bd(1) is the tax line from MakeUriBd. It gets ZEI 0 and
            ' carries the amount as IKKATUZEI; if no tax line was added because the rate was 0,
            ' the index fails and -255 is returned.
            If PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenSoto OrElse _
               PO_uriHd.TAX_PROC_FL = genmTaxProcFl.DenMeisaiSoto Then
                uriBd = PO_uriHd.Bd(1)
                uriBd.ZEI = 0
                uriBd.IKKATUZEI = PI_zei
                PO_uriHd.Bd(1) = uriBd
            End If


            ' Reached only after all needed lines were updated.
            lngRtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return lngRtn
    End Function

#Region "構造体"

    ''' <summary>
    ''' 検索時条件情報
    ''' </summary>
    Public Structure Joken

        ''' <summary>
        ''' Compared with the first six characters of B.URI_YMD in the search query.
        ''' </summary>
        Public KeijoYm As String                        '計上年月
        ''' <summary>
        ''' Chooses both the query filter and the slip-building path in DataUpdate (TeikiUri or
        ''' MaeSieq).
        ''' </summary>
        Public KykUriTypeFl As genmKykUriTypeFl         '契約売上区分FL
        ''' <summary>
        ''' An empty code disables the customer filter.
        ''' </summary>
        Public TokskCd As String                        '得意先コード

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()

            ' Defaults to no month, the TeikiUri path and no customer filter.
            Me.KeijoYm = ""
            Me.KykUriTypeFl = genmKykUriTypeFl.TeikiUri
            Me.TokskCd = ""

        End Sub

    End Structure

#End Region

End Module
