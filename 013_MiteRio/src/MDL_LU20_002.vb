Option Explicit On

Imports System.Text

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 回収予定表（LU20）の入金作成
'**              チェックした回収予定（請求先ごと）から入金伝票を作る（MakeNykDenpyo：CLS_D71_Nyk で
'**              D71/D72 と入金の累計 R11/R12/R14 を 1 つのトランザクションで書く）。
'**              作成前の確認に使う、現在の請求額（R12：売掛分と前受分）の取得（Read_SeiqKin_R12）と、
'**              前受請求の契約から作られた入金日以降の売上伝票の有無（Read_MaeUri_D11）。
'*******************************************************************************
Module MDL_LU20_002

    ''' <summary>作成する入金伝票 1 件（請求先 1 件）の内容</summary>
    Public Structure NykDenInfo
        Public SeqskCd As String                            '請求先コード
        Public NykYmd As String                             '入金日 yyyyMMdd
        Public Furikomi As Decimal                          '振込
        Public Genkin As Decimal                            '現金
        Public Tegata As Decimal                            '手形
        Public Kogitte As Decimal                           '小切手
        Public Koufuri As Decimal                           '口振
        Public seqskRec As FK02.gtypToksk_Rec               '請求先マスタ
        Public simeYmdChkArgs As FK01.gtypSimeYmdChkArgs    '請求先の締日設定
        Public simeYmd As String                            '入金日の請求締日（末日は 99）
        Public urikSeiqKin As Decimal                       '現在の請求額（売掛分）
        Public maeuSeiqKin As Decimal                       '現在の請求額（前受分）

        ''' <summary>
        ''' Resets every field, including the nested master record and closing-date settings through
        ''' their own Initialize, so a reused value carries nothing over from a previous customer.
        ''' </summary>
        Public Sub Initialize()
            SeqskCd = "" : NykYmd = ""
            Furikomi = 0 : Genkin = 0 : Tegata = 0 : Kogitte = 0 : Koufuri = 0
            seqskRec.Initialize()
            simeYmdChkArgs.Initialize()
            simeYmd = ""
            urikSeiqKin = 0 : maeuSeiqKin = 0
        End Sub
    End Structure

    '********************************************************************************
    '*  機能   : 入金伝票を作成する（全件を 1 つのトランザクションで。1 件でも失敗したら何も残さない）
    '*           回収方法ごとに 1 行（振込 610・現金 612・手形 614・小切手 613・口振は振込 610）。
    '*           請求額に前受分があれば、その額までを前受の伝区（680・682・684・683）の行にする
    '*  ref    : PI_Owner...呼出し元画面 , PI_List...作成する伝票
    '*           PO_Rows...作成した伝票の件数 , PO_ErrMsg...エラーメッセージ
    '*  Ret    : 0=正常 , -255=エラー
    '********************************************************************************
    Public Function MakeNykDenpyo(ByVal PI_Owner As Form, ByVal PI_List As List(Of NykDenInfo),
                                 ByRef PO_Rows As Integer, ByRef PO_ErrMsg As String) As Integer
        ' One D71 writer over the shared connection gcnnMain, which also carries the transaction
        ' begun below.
        Dim clsNyk As New CLS_D71_Nyk(gcnnMain)
        Dim bolTran As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim strErrTable As String = ""

        ' Starts as an error; only the path that commits sets 0.
        MakeNykDenpyo = -255
        PO_Rows = 0
        PO_ErrMsg = ""
        Try
            ' Server time is read once so every slip in this run shares the same maintenance
            ' timestamp.
            Dim strMntYmd As String = gcnnMain.GetSvrTime(False)
            frmSyori = New FRM_COM09_001(PI_Owner, False, "入金伝票作成")
            ' The bar maximum is the number of slips, and each successful insert counts up one.
            frmSyori.SetBarValue(PI_List.Count, 0, 0)

            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From here until the commit succeeds, any Exit Try or exception leaves bolTran True,
            ' so Finally rolls everything back and PO_Rows is reset to 0.
            bolTran = True

            For Each info As NykDenInfo In PI_List
                Dim hd As New CLS_D71_Nyk.gtypNykHd
                hd.Initialize()
                hd.KAISYA_CD = gstrKaiCd
                hd.DEN_YMD = info.NykYmd
                hd.SEQSK_CD = info.SeqskCd
                ' The billing customer is also written as the customer of the slip.
                hd.TOKSK_CD = info.SeqskCd
                hd.TOKSK_NM1 = info.seqskRec.TOKSK_NM1
                hd.TOKSK_NM2 = info.seqskRec.TOKSK_NM2
                ' In login input mode the slip's staff, section and business unit are the
                ' logged-in user's; otherwise they are those of the customer's sales staff.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    hd.TAN_CD = gstrInpMan
                    hd.BUKA_CD = gstrInpBuka
                    hd.JIGYOU_CD = gstrInpJigyou
                Else
                    ' The search fills FK02.gusrFK02_Tanto, which the lines below read for section
                    ' and business unit, so it must run first.
                    FK02.FK02_Search_Tanto(info.seqskRec.EIG_TNT_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                    hd.TAN_CD = info.seqskRec.EIG_TNT_CD
                    hd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD
                    hd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD
                End If
                hd.TEKI_NM1 = "回収予定表による"
                hd.TEKI_NM2 = "自動作成"
                ' The settlement date and the monthly closing date are derived from the slip date;
                ' the billing closing date comes from the caller.
                FK01_CalcKessanYmd(hd.DEN_YMD, hd.SETL_YMD)
                FK01_CalcMonSimYmd(hd.DEN_YMD, hd.MON_SIMYMD)
                hd.SIME_YMD = info.simeYmd
                hd.INPMAN = gstrInpMan
                hd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add

                Dim decMae As Decimal = info.maeuSeiqKin        'まだ前受の行にしていない額
                ' Pairs each collection method's amount with its normal and prepaid deposit
                ' section codes. Bank transfer and account transfer share the same pair, so each
                ' adds its own lines with the same codes.
                For Each kv As KeyValuePair(Of Decimal, String()) In New KeyValuePair(Of Decimal, String())() {
                        New KeyValuePair(Of Decimal, String())(info.Furikomi, {"610", "680"}),
                        New KeyValuePair(Of Decimal, String())(info.Genkin, {"612", "682"}),
                        New KeyValuePair(Of Decimal, String())(info.Tegata, {"614", "684"}),
                        New KeyValuePair(Of Decimal, String())(info.Kogitte, {"613", "683"}),
                        New KeyValuePair(Of Decimal, String())(info.Koufuri, {"610", "680"})}
                    ' The prepaid part takes as much of this amount as is still uncovered, never
                    ' below 0. For example, prepaid 30000, transfer 20000 and cash 15000 give 680
                    ' for 20000, then 682 for 10000 and 612 for 5000, while 610 for 0 is skipped.
                    ' A negative amount takes no prepaid part and goes entirely to the normal
                    ' code.
                    Dim decMaeLine As Decimal = If(decMae > 0, Math.Min(decMae, Math.Max(kv.Key, 0)), 0D)
                    decMae -= decMaeLine
                    AddBd(hd, kv.Value(1), decMaeLine)
                    AddBd(hd, kv.Value(0), kv.Key - decMaeLine)
                Next

                ' A failed insert leaves PO_ErrMsg set by the writer and exits with the
                ' transaction still open, so Finally rolls back everything from this run.
                If clsNyk.InsertOneDenpyo(hd, strMntYmd, False, PO_ErrMsg, strErrTable) <> 0 Then Exit Try
                PO_Rows += 1
                frmSyori.CountUp(0)
            Next

            ' A failed commit also leaves bolTran True, so Finally attempts a rollback.
            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            bolTran = False
            MakeNykDenpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this module
            ' and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If bolTran Then
                gcnnMain.RollBack()
                PO_Rows = 0
            End If
            If frmSyori IsNot Nothing Then
                frmSyori.Close()
                frmSyori.Dispose()
            End If
        End Try
    End Function

    '金額が 0 でなければ明細を 1 行足す（入金は非課税：税抜 = 金額）
    Private Sub AddBd(ByRef PO_Hd As CLS_D71_Nyk.gtypNykHd, ByVal PI_DenkuCd As String, ByVal PI_Kin As Decimal)
        ' Zero amounts add no line, and line numbers come from the current count, so lines stay
        ' numbered 1, 2, 3 with no gaps.
        If PI_Kin = 0 Then Exit Sub
        Dim bd As New CLS_D71_Nyk.gtypNykBd
        bd.Initialize()
        bd.MEI_SEQ = PO_Hd.Bd.Count + 1
        bd.LINE_NO = bd.MEI_SEQ
        bd.DENKU_CD = PI_DenkuCd
        bd.KIN = PI_Kin
        ' Deposits carry no tax, so the tax-excluded amount equals the amount and the tax is 0.
        bd.ZEIOFF = PI_Kin
        bd.ZEI = 0
        bd.INPMAN = gstrInpMan
        bd.KousinSiji = CLS_D71_Nyk.enmKouSiji.Add
        PO_Hd.Bd.Add(bd)
    End Sub

    '********************************************************************************
    '*  機能   : 請求先・請求締日の現在の請求額（R12_SEIQ）を売掛分（売上・返品：伝票分類 5/9、売掛符号あり）
    '*           と前受分（契約：伝票分類 H、前受符号あり）に分けて返す
    '*  Ret    : 0=正常 , -255=エラー
    '********************************************************************************
    Public Function Read_SeiqKin_R12(ByVal PI_SeqskCd As String, ByVal PI_SimeYmd As String,
                                     ByRef PO_UrikSeiqKin As Decimal, ByRef PO_MaeuSeiqKin As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Dim sb As New StringBuilder

        Read_SeiqKin_R12 = -255
        PO_UrikSeiqKin = 0
        PO_MaeuSeiqKin = 0
        PO_ErrMsg = ""
        Try
            sb.AppendLine("SELECT ")
            ' Each sum adds ZEIOFF and IKKATUZEI only for rows whose section has the matching sign
            ' flag set; ISNULL turns an empty sum into 0.
            sb.AppendLine(" ISNULL(SUM(CASE WHEN R12.DEN_BNR_CD IN ('5', '9') AND C06.URIK_FUGO <> 0 THEN R12.ZEIOFF + R12.IKKATUZEI ELSE 0 END), 0) AS URIK_SEIQ_KIN, ")
            sb.AppendLine(" ISNULL(SUM(CASE WHEN R12.DEN_BNR_CD = 'H' AND C06.MUKE_FUGO <> 0 THEN R12.ZEIOFF + R12.IKKATUZEI ELSE 0 END), 0) AS MAEU_SEIQ_KIN ")
            sb.AppendLine("FROM R12_SEIQ AS R12 ")
            ' The join also matches on company, because section codes are held per company.
            sb.AppendLine(" INNER JOIN C06_DENKU AS C06 ON C06.DENKU_CD = R12.DENKU_CD AND C06.KAISYA_CD = R12.KAISYA_CD ")
            sb.AppendLine("WHERE R12.SEQSK_CD = @p0 AND R12.SEIQ_YMD = @p1 AND R12.KAISYA_CD = @p2 ")

            '請求締日は画面の表示形（yyyy/MM/dd）でも受け取る。月末は yyyyMM99 で記録されている
            If gcnnMain.ExecuteAdapter(sb.ToString, ds, "", PI_SeqskCd, Com06_DDto99(PI_SimeYmd), gstrKaiCd) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "請求データの読み込みに失敗しました。"
                Exit Try
            End If
            ' An aggregate without GROUP BY returns one row even when no R12 row matches, so
            ' Rows(0) exists and holds 0 and 0 in that case.
            PO_UrikSeiqKin = CDec(ds.Tables(0).Rows(0)("URIK_SEIQ_KIN"))
            PO_MaeuSeiqKin = CDec(ds.Tables(0).Rows(0)("MAEU_SEIQ_KIN"))
            Read_SeiqKin_R12 = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '********************************************************************************
    '*  機能   : 前受請求の契約から作られた、入金日以降の売上日の売上伝票が請求先にあるか
    '*  Ret    : 0=ある , 15=無い , -255=エラー
    '********************************************************************************
    Public Function Read_MaeUri_D11(ByVal PI_SeqskCd As String, ByVal PI_NykYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet

        Read_MaeUri_D11 = -255
        PO_ErrMsg = ""
        Try
            ' TOP 1 is used because only existence matters: a contract-linked sales slip
            ' (KYK_DATA_NO nonzero, KYK_URI_TYPE_FL 1) dated on or after the deposit date.
            Select Case gcnnMain.ExecuteAdapter("SELECT TOP 1 D11.DATA_NO FROM D11_URI_HD AS D11 " &
                                                "WHERE D11.SEQSK_CD = @p0 AND D11.DEN_YMD >= @p1 AND D11.KYK_DATA_NO <> 0 AND " &
                                                " D11.KYK_URI_TYPE_FL = 1 AND D11.KAISYA_CD = @p2", ds, "", PI_SeqskCd, PI_NykYmd, gstrKaiCd)
                Case Com01Def.Com01Err.Ok
                    Read_MaeUri_D11 = 0
                ' Inv is passed back as the "none" result; any other code is an error, and the
                ' result stays -255.
                Case Com01Def.Com01Err.Inv
                    Read_MaeUri_D11 = Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "前受請求の売上データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

End Module
