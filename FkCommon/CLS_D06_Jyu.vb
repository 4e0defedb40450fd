Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_D06_Jyu
'*  処理     : 受注伝票（D06_JYU_HD ヘッダ / D07_JYU_BD 明細）の登録
'*  備考     : 呼び出し元のトランザクションの中で使う（コミット・ロールバックは呼び出し元）
'*             戻り値 0:正常 -100:障害 -150:ロックエラー -255:エラー
'********************************************************************************
Public Class CLS_D06_Jyu

    ''' <summary>更新指示</summary>
    Public Enum enmKouSiji
        ''' <summary>
        ''' InsertOneDenpyo returns -255 for a header whose instruction is None.
        ''' </summary>
        None = 0
        Add = 1         '追加
    End Enum

    ''' <summary>受注ヘッダ（Bd に明細）</summary>
    Public Structure gtypJyuHd
        Dim KAISYA_CD As String
        Dim JDATA_NO As Integer             'データNo（登録時に採番）
        Dim JYU_NO As String                '受注No（入力採番のとき呼び出し元が設定）
        Dim DEN_YMD As String               '受注日 yyyyMMdd
        Dim SETL_YMD As String              '決算年月日
        Dim NOUKI_YMD As String
        ''' <summary>
        ''' The state is stored in JYU_STATE as its integer value.
        ''' </summary>
        Dim JYU_STATE As FKDef.genmJyuState
        Dim NOUNYU_NM1 As String
        Dim NOUNYU_NM2 As String
        Dim GOTANTOU As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim TELNO As String
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim TOKSK_TNO As String             '得意先伝票No
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl
        Dim TAN_CD As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim VESSEL_NAME_TITLE As String
        Dim CHECK_FL As Integer
        Dim DENHA_FL As Integer
        Dim APPROVAL_FL As FKDef.genmApprovalFl
        Dim APPROVER_CD As String
        Dim INPMAN As String
        Dim CNTER_Tok As Integer            '得意先マスタのカウンタ（-1: 照合しない）
        Dim KousinSiji As enmKouSiji
        Dim Bd As List(Of gtypJyuBd)

        ''' <summary>
        ''' Resets the header to defaults and gives it a new empty Bd. Call it before adding lines,
        ''' because a new structure's Bd is Nothing.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = "" : JDATA_NO = 0 : JYU_NO = "" : DEN_YMD = "" : SETL_YMD = "" : NOUKI_YMD = ""
            JYU_STATE = FKDef.genmJyuState.Jyutyu
            NOUNYU_NM1 = "" : NOUNYU_NM2 = "" : GOTANTOU = "" : POST_NO = "" : ADR1 = "" : ADR2 = "" : TELNO = ""
            TOKSK_CD = "" : TOKSK_NM1 = "" : TOKSK_NM2 = "" : TOKSK_TNO = ""
            GENKAKE_FL = FKDef.genmGenKakeFl.None
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAN_CD = "" : BUKA_CD = "" : JIGYOU_CD = "" : VESSEL_NAME_TITLE = ""
            CHECK_FL = 0 : DENHA_FL = 0
            APPROVAL_FL = FKDef.genmApprovalFl.Save : APPROVER_CD = ""
            INPMAN = "" : CNTER_Tok = -1
            KousinSiji = enmKouSiji.None
            Bd = New List(Of gtypJyuBd)
        End Sub
    End Structure

    ''' <summary>受注明細（DelChk の行は登録しない。KAZEI_RM は表示用）</summary>
    Public Structure gtypJyuBd
        ''' <summary>
        ''' Lines with DelChk set are skipped both in the header totals and in the line inserts.
        ''' </summary>
        Dim DelChk As Boolean
        Dim JMEI_SEQ As Integer
        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim SYUKKA_FL As FKDef.genmSyukkaFl
        Dim SOUKO_CD As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim HIN_SYU_CD As String
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim NOUKI_YMD As String
        Dim ZEIRIT As Integer
        Dim TANI_JUR As Decimal
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim GENTANKA As Decimal
        Dim GENKA As Decimal
        Dim GEN_ZEIOFF As Decimal
        Dim GEN_ZEI As Decimal
        Dim B_MIT_NO As String
        Dim B_HTU_NO As String
        Dim B_RECORD_NO As String
        Dim B_KIBOU_NOUKI_YMD As String
        Dim B_MIT_YMD As String
        Dim B_HTU_YMD As String
        Dim B_USER_NAME As String
        Dim B_USER_MAIL As String
        Dim INPMAN As String
        Dim KousinSiji As enmKouSiji

        Public Sub Initialize()
            DelChk = False : JMEI_SEQ = 0 : LINE_NO = 0 : DENKU_CD = "" : SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            SOUKO_CD = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = "" : HIN_SYU_CD = "" : KAZEI_CD = "" : KAZEI_RM = ""
            NOUKI_YMD = "" : ZEIRIT = 0 : TANI_JUR = 0 : SUR = 0 : TANI_NM = "" : TANKA = 0 : KIN = 0
            ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : GENTANKA = 0 : GENKA = 0 : GEN_ZEIOFF = 0 : GEN_ZEI = 0
            B_MIT_NO = "" : B_HTU_NO = "" : B_RECORD_NO = "" : B_KIBOU_NOUKI_YMD = "" : B_MIT_YMD = "" : B_HTU_YMD = ""
            B_USER_NAME = "" : B_USER_MAIL = "" : INPMAN = ""
            KousinSiji = enmKouSiji.None
        End Sub
    End Structure

    Private m_cnn As Com01

    Public Sub New(ByVal PI_Cnn As Com01)
        m_cnn = PI_Cnn
    End Sub

    '********************************************************************************
    '*  機能   : 受注伝票 1 枚を登録する（データNo・受注Noの採番、ヘッダ、明細）
    '*  ref    : PI_SvrTime.....登録日時（yyyy/MM/dd HH:mm:ss）
    '*           PI_SaiWrnChk...採番した受注Noが既にあれば PO_SaiWrnMsg で知らせる（登録はする）
    '********************************************************************************
    Public Function InsertOneDenpyo(ByRef PI_Hd As gtypJyuHd, ByVal PI_SvrTime As String, ByVal PI_SaiWrnChk As Boolean,
                                    ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Dim enmSaiban As FKDef.genmSaibanHou
        Dim intDataNo As Integer, intDenNo As Integer
        Dim intRet As Integer
        PO_ErrMsg = ""
        PO_SaiWrnMsg = ""

        Try
            ' The instruction is checked first, so a wrong instruction uses up no number from the
            ' numbering master.
            If PI_Hd.KousinSiji <> enmKouSiji.Add Then
                PO_ErrMsg = "受注伝票の更新指示が不正です。"
                Return -255
            End If

            '採番（採番管理マスタを更新する）
            intRet = FK01.FK01_GetSaiban(True, "4", PI_Hd.DEN_YMD, enmSaiban, intDataNo, intDenNo, PO_ErrMsg)
            ' A lock failure (-150) is passed through as -150; any other non-zero result from
            ' numbering becomes -255.
            If intRet <> 0 Then Return If(intRet = -150, -150, -255)
            ' The data number always comes from numbering and is written back to the caller's
            ' structure through ByRef.
            PI_Hd.JDATA_NO = intDataNo
            ' Under input numbering (Nyuryoku) the caller's JYU_NO is kept. Otherwise the
            ' generated number replaces it, so 1234 becomes "1234".
            If enmSaiban <> FKDef.genmSaibanHou.Nyuryoku Then PI_Hd.JYU_NO = CStr(intDenNo)
            ' A blank value here means input numbering with no number supplied by the caller.
            If Trim(PI_Hd.JYU_NO) = "" Then
                PO_ErrMsg = "受注Noが設定されていません。"
                Return -255
            End If

            If PI_SaiWrnChk Then
                Dim dsDup As New DataSet
                ' Ok means at least one header in the company already has this JYU_NO. Inv or a
                ' failed lookup leaves the warning empty.
                If m_cnn.ExecuteAdapter("SELECT JDATA_NO FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JYU_NO = @p1", dsDup, "", PI_Hd.KAISYA_CD, PI_Hd.JYU_NO) = Com01Def.Com01Err.Ok Then
                    PO_SaiWrnMsg = "受注No " & PI_Hd.JYU_NO & " は既に使われています。"
                End If
            End If

            '行数（税の行No から後の消費税行は数えない）と取引金額合計（CLS_D11_Uri と同じく 内税金額 + 一括税）
            Dim intLineCnt As Integer = 0
            ' For example, lines with ZEIOFF/IKKATUZEI of 1000/0 and 500/150 give TOTAL_KIN 1650.
            ' Lines with DelChk set add nothing.
            Dim decTotalKin As Decimal = 0
            For Each bd As gtypJyuBd In PI_Hd.Bd
                If bd.DelChk Then Continue For
                decTotalKin += bd.ZEIOFF + bd.IKKATUZEI
                ' With two goods lines and one tax line at the limit number, LINE_CNT is 2.
                If bd.LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then intLineCnt += 1
            Next

            ' CDate parses with the current culture. A string it cannot parse throws, and the
            ' Catch turns that into -255.
            Dim dtmSvr As Date = CDate(PI_SvrTime)
            ' In the header insert, @p1 fills both DATA_NO and JDATA_NO, @p30 fills TRK_YMD and
            ' MNT_YMD, and CNTER starts at 1. SEQSK_CD becomes '' when TOKSK_CD has no row in
            ' M32_TOKSK.
            With PI_Hd
                '請求先は得意先マスタの請求先コード
                intRet = m_cnn.RunSql("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, JYU_NO, DEN_YMD, SETL_YMD, NOUKI_YMD, JYU_STATE," &
                    " NOUNYU_NM1, NOUNYU_NM2, GOTANTOU, POST_NO, ADR1, ADR2, TELNO, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_TNO," &
                    " GENKAKE_FL, TAX_PROC_FL, TAX_HSU_FL, KNG_HSU_FL, TAN_CD, BUKA_CD, JIGYOU_CD, VESSEL_NAME_TITLE, CHECK_FL, DENHA_FL," &
                    " APPROVAL_FL, APPROVER_CD, TRK_YMD, MNT_YMD, INPMAN, CNTER, SEQSK_CD, LINE_CNT, TOTAL_KIN) VALUES (" &
                    "@p0, @p1, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17," &
                    " @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p30, @p31, 1," &
                    " ISNULL((SELECT SEQSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p14), ''), @p32, @p33)", 0,
                    .KAISYA_CD, .JDATA_NO, .JYU_NO, .DEN_YMD, .SETL_YMD, .NOUKI_YMD, CInt(.JYU_STATE),
                    .NOUNYU_NM1, .NOUNYU_NM2, .GOTANTOU, .POST_NO, .ADR1, .ADR2, .TELNO, .TOKSK_CD, .TOKSK_NM1, .TOKSK_NM2, .TOKSK_TNO,
                    CInt(.GENKAKE_FL), CInt(.TAX_PROC_FL), CInt(.TAX_HSU_FL), CInt(.KNG_HSU_FL), .TAN_CD, .BUKA_CD, .JIGYOU_CD,
                    .VESSEL_NAME_TITLE, .CHECK_FL, .DENHA_FL, CInt(.APPROVAL_FL), .APPROVER_CD, dtmSvr, .INPMAN, intLineCnt, decTotalKin)
                ' A header failure returns before any line is written; SqlResult turns the code
                ' into -150, -100 or -255.
                If intRet <> Com01Def.Com01Err.Ok Then Return SqlResult(intRet, "受注ヘッダ", PO_ErrMsg)

                ' Lines are written in list order with the caller's JMEI_SEQ and LINE_NO. Skipping
                ' DelChk lines can leave gaps in those numbers.
                For Each bd As gtypJyuBd In .Bd
                    If bd.DelChk Then Continue For
                    ' @p34 fills TRK_YMD and MNT_YMD and CNTER starts at 1. KAZEI_RM and DelChk
                    ' are not stored.
                    intRet = m_cnn.RunSql("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, SYUKKA_FL, SOUKO_CD, HIN_CD," &
                        " HIN_NM1, KIKAKU, HIN_SYU_CD, KAZEI_CD, NOUKI_YMD, ZEIRIT, TANI_JUR, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI," &
                        " GENTANKA, GENKA, GEN_ZEIOFF, GEN_ZEI, B_MIT_NO, B_HTU_NO, B_RECORD_NO, B_KIBOU_NOUKI_YMD, B_MIT_YMD, B_HTU_YMD," &
                        " B_USER_NAME, B_USER_MAIL, TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES (" &
                        "@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20," &
                        " @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33, @p34, @p34, @p35, 1)", 0,
                        .KAISYA_CD, .JDATA_NO, bd.JMEI_SEQ, bd.LINE_NO, bd.DENKU_CD, CInt(bd.SYUKKA_FL), bd.SOUKO_CD, bd.HIN_CD,
                        bd.HIN_NM1, bd.KIKAKU, bd.HIN_SYU_CD, bd.KAZEI_CD, bd.NOUKI_YMD, bd.ZEIRIT, bd.TANI_JUR, bd.SUR, bd.TANI_NM,
                        bd.TANKA, bd.KIN, bd.ZEIOFF, bd.ZEI, bd.IKKATUZEI, bd.GENTANKA, bd.GENKA, bd.GEN_ZEIOFF, bd.GEN_ZEI,
                        bd.B_MIT_NO, bd.B_HTU_NO, bd.B_RECORD_NO, bd.B_KIBOU_NOUKI_YMD, bd.B_MIT_YMD, bd.B_HTU_YMD,
                        bd.B_USER_NAME, bd.B_USER_MAIL, dtmSvr, bd.INPMAN)
                    ' The first failing line ends the method; the header and earlier lines stay in
                    ' the caller's open transaction.
                    If intRet <> Com01Def.Com01Err.Ok Then Return SqlResult(intRet, "受注明細", PO_ErrMsg)
                Next
            End With
            Return 0

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names InsertOneDenpyo.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return -255
        End Try
    End Function

    'SQL の結果を戻り値とメッセージにする
    Private Function SqlResult(ByVal PI_Ret As Com01Def.Com01Err, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        ' LockErr maps to -150 and PrKeyErr to -100; every other code maps to -255. The last two
        ' cases append m_cnn.ErrorMessage to the message.
        Select Case PI_Ret
            Case Com01Def.Com01Err.LockErr
                PO_ErrMsg = "他の端末で処理中のため、" & PI_TableNm & "を登録できませんでした。"
                Return -150
            Case Com01Def.Com01Err.PrKeyErr
                PO_ErrMsg = PI_TableNm & "のキーが重複しています。（" & m_cnn.ErrorMessage & "）"
                Return -100
            Case Else
                PO_ErrMsg = PI_TableNm & "の登録に失敗しました。（" & m_cnn.ErrorMessage & "）"
                Return -255
        End Select
    End Function

End Class
