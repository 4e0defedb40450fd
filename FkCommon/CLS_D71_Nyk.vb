Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_D71_Nyk
'*  処理     : 入金伝票（D71_NYUKN_HD / D72_NYUKN_BD）と売上消込（D16_URI_KESI）
'*               ・入金伝票の一覧                 GetDenpyoLst（m_Joken の条件）
'*               ・入金伝票 1 件の追加・削除      InsertOneDenpyo / DeleteOneDenpyo
'*                 （得意先売上入金累計 R11、請求累計 R12、前受累計 R14 の入金分も書く・消す）
'*               ・入金ヘッダーのロック            Lock_D71_NYUKN_HD
'*               ・消込 1 件の追加・更新・削除    Insert/Update/Delete_D16_URI_KESI
'*  呼出元   : 024 MDL_D73_001（FB入金インポート）、MDL_D16_001（売上消込）、
'*             022 MDL_C30_003（データ削除：振替入金の削除）
'*  備考     : 伝票分類（DEN_BNR_CD）は入金 '6'。トランザクションは PI_CanCommit=True のとき
'*             ここで開始・確定し、False のときは呼出元のトランザクションの中で書く。
'********************************************************************************
Public Class CLS_D71_Nyk

    ''' <summary>
    ''' InsertOneDenpyo passes this to FK01_GetSaiban and writes it as DEN_BNR_CD in the total
    ''' tables. DeleteOneDenpyo uses it to find those total rows again.
    ''' </summary>
    Private Const C_DEN_BNR_CD As String = "6"                          '伝票分類：入金
    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用
    ''' <summary>
    ''' Public and changeable: callers fill it before GetDenpyoLst. The constructor resets it to
    ''' empty, so a new instance lists every document of the company.
    ''' </summary>
    Public m_Joken As gtypSearch                                        '検索条件

    ''' <summary>
    ''' InsertOneDenpyo sums and writes only lines marked Add and ignores Skip lines.
    ''' </summary>
    Public Enum enmKouSiji
        Skip = 0
        Add = 1
    End Enum

    ''' <summary>GetDenpyoLst の検索条件（空文字・0 は条件にしない）</summary>
    Public Structure gtypSearch
        Public SeqskCd As String            '請求先コード
        Public DenYmd_Fr As String          '入金日（自）yyyyMMdd
        Public DenYmd_To As String          '入金日（至）
        ''' <summary>
        ''' Held as text. When it is not blank, GetDenpyoLst converts it with CDec, so a non-numeric
        ''' value throws and the call returns -255.
        ''' </summary>
        Public TotalKin As String           '入金合計額
        ''' <summary>
        ''' 0 means no filter on FURI_OYA_DATA_NO.
        ''' </summary>
        Public FuriOyaDataNo As Integer     '振替元の入金データNo
        Public Sub Initialize()
            SeqskCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            TotalKin = ""
            FuriOyaDataNo = 0
        End Sub
    End Structure

    ''' <summary>入金伝票明細 1 行</summary>
    Public Structure gtypNykBd
        Public MEI_SEQ As Integer           '明細SEQ
        Public LINE_NO As Integer           '行No
        Public DENKU_CD As String           '伝区（610 入金、611 手数料、617 値引、680 前受 …）
        Public KIN As Decimal               '金額
        Public ZEIOFF As Decimal            '税抜金額
        Public ZEI As Decimal               '消費税
        Public KOZA_CD As String            '口座コード
        Public KAZEI_CD As String           '課税区分
        Public ZEIRIT As Integer            '税率
        Public BIKOU As String              '備考
        Public INPMAN As String             '入力者
        Public KousinSiji As enmKouSiji     '更新指示
        Public Sub Initialize()
            MEI_SEQ = 0 : LINE_NO = 0 : DENKU_CD = ""
            KIN = 0 : ZEIOFF = 0 : ZEI = 0
            KOZA_CD = "" : KAZEI_CD = "" : ZEIRIT = 0 : BIKOU = ""
            INPMAN = "" : KousinSiji = enmKouSiji.Skip
        End Sub
    End Structure

    ''' <summary>入金伝票ヘッダー（明細は Bd）</summary>
    Public Structure gtypNykHd
        Public KAISYA_CD As String          '会社コード
        Public DATA_NO As Integer           'データNo
        Public DEN_NO As Integer            '伝票No
        Public DEN_YMD As String            '入金日 yyyyMMdd
        Public SETL_YMD As String           '決算年月日
        Public MON_SIMYMD As String         '月次締年月日
        Public SIME_YMD As String           '請求締日（末日は 99）
        Public SEQSK_CD As String           '請求先コード
        Public TOKSK_CD As String           '得意先コード
        Public TOKSK_NM1 As String          '得意先名１
        Public TOKSK_NM2 As String          '得意先名２
        Public TAN_CD As String             '担当者
        Public BUKA_CD As String            '部課
        Public JIGYOU_CD As String          '事業所
        Public TEKI_NM1 As String           '摘要１
        Public TEKI_NM2 As String           '摘要２
        Public IMPORT_FL As FKDef.genmNyuImportFl   '取込区分
        Public FURI_OYA_DATA_NO As Integer  '振替元の入金データNo
        ''' <summary>
        ''' InsertOneDenpyo recalculates this from the Add lines and overwrites whatever the caller
        ''' set.
        ''' </summary>
        Public TOTAL_KIN As Decimal         '入金合計額（明細の金額の合計）
        ''' <summary>
        ''' Inserted as 0. Lock_D71_NYUKN_HD compares the stored value with its PI_OldCnter.
        ''' </summary>
        Public CNTER As Integer             'カウンタ
        Public INPMAN As String             '入力者
        Public KousinSiji As enmKouSiji     '更新指示
        Public Bd As List(Of gtypNykBd)     '明細
        ''' <summary>
        ''' Call before adding lines, because a new structure's Bd is Nothing. GetDenpyoLst calls it
        ''' for each row it reads.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = "" : DATA_NO = 0 : DEN_NO = 0
            DEN_YMD = "" : SETL_YMD = "" : MON_SIMYMD = "" : SIME_YMD = ""
            SEQSK_CD = "" : TOKSK_CD = "" : TOKSK_NM1 = "" : TOKSK_NM2 = ""
            TAN_CD = "" : BUKA_CD = "" : JIGYOU_CD = "" : TEKI_NM1 = "" : TEKI_NM2 = ""
            IMPORT_FL = 0 : FURI_OYA_DATA_NO = 0 : TOTAL_KIN = 0 : CNTER = 0
            INPMAN = "" : KousinSiji = enmKouSiji.Skip
            Bd = New List(Of gtypNykBd)
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_D71_Nyk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        ' Without this, the condition strings would be Nothing and the Trim calls in GetDenpyoLst
        ' would throw.
        m_Joken.Initialize()
    End Sub

    '更新日時の文字列（"yyyy/MM/dd HH:mm:ss"、空はいま）を列の値にする
    Private Shared Function DbTime(ByVal PI_MntYmd As String) As Date
        ' Any value IsDate accepts is used; anything else gives the current local time. So "" or
        ' "abc" stamps the moment of the write.
        Return If(IsDate(PI_MntYmd), CDate(PI_MntYmd), Now)
    End Function

    Private Shared Function ErrMsgOf(ByVal PI_Ex As Exception) As String
        ' GetFrame(1) is the method that called ErrMsgOf, so the message names the public method
        ' that caught the exception.
        Dim sf As StackFrame = New StackTrace().GetFrame(1)
        Return PI_Ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
    End Function

    '********************************************************************************
    '機能      : m_Joken に合う入金伝票を入金日・データNo順にリストで返す
    '引数      : PI_GetHdOnly - True ならヘッダーだけ（Bd は空）
    '戻り値    : 0:該当あり 15:該当なし -255:エラー
    '********************************************************************************
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypNykHd), ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim ds As New DataSet
        Dim sb As New System.Text.StringBuilder
        Dim prm As New List(Of Object)

        PO_ErrMsg = ""
        Try
            ' The caller must pass an existing list. It is cleared here, so on 15 it is empty.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入金データを設定するリストがNothingです"
                Return -255
            End If
            PO_DataList.Clear()

            ' Each parameter name uses prm.Count at the moment its clause is added, so @pN always
            ' matches the N-th value in prm. With only SeqskCd and DenYmd_To set, the clauses use
            ' @p1 and @p2.
            sb.Append("SELECT * FROM D71_NYUKN_HD WHERE KAISYA_CD = @p0 ")
            prm.Add(FK01.gstrKaiCd)
            With m_Joken
                If .SeqskCd.Trim <> "" Then sb.Append(" AND SEQSK_CD = @p" & prm.Count) : prm.Add(.SeqskCd.Trim)
                If .DenYmd_Fr.Trim <> "" Then sb.Append(" AND DEN_YMD >= @p" & prm.Count) : prm.Add(.DenYmd_Fr.Trim)
                If .DenYmd_To.Trim <> "" Then sb.Append(" AND DEN_YMD <= @p" & prm.Count) : prm.Add(.DenYmd_To.Trim)
                If .TotalKin.Trim <> "" Then sb.Append(" AND TOTAL_KIN = @p" & prm.Count) : prm.Add(CDec(.TotalKin))
                If .FuriOyaDataNo <> 0 Then sb.Append(" AND FURI_OYA_DATA_NO = @p" & prm.Count) : prm.Add(.FuriOyaDataNo)
            End With
            ' Documents come out by payment date, with the data number deciding ties on the same
            ' day.
            sb.Append(" ORDER BY DEN_YMD, DATA_NO")

            Select Case m_Com01.ExecuteAdapter(sb.ToString, ds, "hd", prm.ToArray)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    Return -255
            End Select

            For Each dr As DataRow In ds.Tables("hd").Rows
                Dim hd As New gtypNykHd
                hd.Initialize()
                hd.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim
                hd.DATA_NO = CInt(dr("DATA_NO"))
                hd.DEN_NO = CInt(dr("DEN_NO"))
                hd.DEN_YMD = CStr(dr("DEN_YMD")).Trim
                hd.SETL_YMD = CStr(dr("SETL_YMD")).Trim
                hd.MON_SIMYMD = CStr(dr("MON_SIMYMD")).Trim
                hd.SIME_YMD = CStr(dr("SIME_YMD")).Trim
                hd.SEQSK_CD = CStr(dr("SEQSK_CD")).Trim
                hd.TOKSK_CD = CStr(dr("TOKSK_CD")).Trim
                hd.TOKSK_NM1 = CStr(dr("TOKSK_NM1")).Trim
                hd.TOKSK_NM2 = CStr(dr("TOKSK_NM2")).Trim
                hd.TAN_CD = CStr(dr("TAN_CD")).Trim
                hd.BUKA_CD = CStr(dr("BUKA_CD")).Trim
                hd.JIGYOU_CD = CStr(dr("JIGYOU_CD")).Trim
                hd.TEKI_NM1 = CStr(dr("TEKI_NM1")).Trim
                hd.TEKI_NM2 = CStr(dr("TEKI_NM2")).Trim
                hd.IMPORT_FL = CType(dr("IMPORT_FL"), FKDef.genmNyuImportFl)
                hd.FURI_OYA_DATA_NO = CInt(dr("FURI_OYA_DATA_NO"))
                hd.TOTAL_KIN = CDec(dr("TOTAL_KIN"))
                hd.CNTER = CInt(dr("CNTER"))
                hd.INPMAN = CStr(dr("INPMAN")).Trim

                ' Each header gets its own line query, ordered by LINE_NO and then MEI_SEQ. A
                ' header with no lines (Inv) keeps an empty Bd.
                If Not PI_GetHdOnly Then
                    Dim dsBd As New DataSet
                    Select Case m_Com01.ExecuteAdapter("SELECT * FROM D72_NYUKN_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO, MEI_SEQ",
                                                       dsBd, "", hd.KAISYA_CD, hd.DATA_NO)
                        Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        Case Else
                            PO_ErrMsg = "入金データボディの読み込みに失敗しました。"
                            ' A line read failure returns -255 while the headers added before it
                            ' stay in PO_DataList.
                            Return -255
                    End Select
                    For Each drBd As DataRow In dsBd.Tables(0).Rows
                        Dim bd As New gtypNykBd
                        bd.Initialize()
                        bd.MEI_SEQ = CInt(drBd("MEI_SEQ"))
                        bd.LINE_NO = CInt(drBd("LINE_NO"))
                        bd.DENKU_CD = CStr(drBd("DENKU_CD")).Trim
                        bd.KIN = CDec(drBd("KIN"))
                        bd.ZEIOFF = CDec(drBd("ZEIOFF"))
                        bd.ZEI = CDec(drBd("ZEI"))
                        bd.KOZA_CD = CStr(drBd("KOZA_CD")).Trim
                        bd.KAZEI_CD = CStr(drBd("KAZEI_CD")).Trim
                        bd.ZEIRIT = CInt(drBd("ZEIRIT"))
                        bd.BIKOU = CStr(drBd("BIKOU")).Trim
                        bd.INPMAN = CStr(drBd("INPMAN")).Trim
                        hd.Bd.Add(bd)
                    Next
                End If
                ' hd is a structure, so a copy with its own Bd list reference goes into the list.
                PO_DataList.Add(hd)
            Next
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ErrMsgOf(ex)
            Return -255
        Finally
            ds.Dispose()
        End Try
    End Function

    '********************************************************************************
    '機能      : 入金伝票 1 件を追加する（採番し、PI_HdStruct.DATA_NO/DEN_NO に返す）
    '引数      : PI_MntYmd      - 登録日時 "yyyy/MM/dd HH:mm:ss"
    '            PI_CanCommit   - True ならここでトランザクションを開始・確定する
    '            PO_ErrTableNm  - (Out)書込みに失敗したテーブル名
    '戻り値    : 0:正常 0以外:エラー
    '********************************************************************************
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypNykHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, ByRef PO_ErrTableNm As String) As Integer
        ' rc stays RTN_ERR unless every step succeeds. Each failure leaves with Exit Try so that
        ' Finally can roll back.
        Dim rc As Integer = RTN_ERR
        ' True only while this method owns an open transaction. Finally rolls back when it is
        ' still True.
        Dim IsBgnTran As Boolean = False
        Dim Saiban As New FK01.typSaiban
        ' Resolved once, so the header, lines and totals all share the same timestamp.
        Dim dtmMnt As Date = DbTime(PI_MntYmd)

        PO_ErrMsg = ""
        PO_ErrTableNm = ""
        Try
            ' When PI_CanCommit is False, no transaction starts here, and a failure leaves earlier
            ' writes for the caller to roll back.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = True
            End If

            '採番
            If FK01_GetSaiban(True, C_DEN_BNR_CD, PI_HdStruct.DEN_YMD, Saiban.SAIBANHOU, Saiban.DATA_NO, Saiban.DEN_NO, PO_ErrMsg, Saiban.MIN_NO, Saiban.MAX_NO) <> RTN_OK Then
                ' A numbering failure names the numbering table; PO_ErrMsg was handed to
                ' FK01_GetSaiban.
                PO_ErrTableNm = "C03_SAIBANOYA"
                Exit Try
            End If
            ' The data number is always the generated one and goes back to the caller through
            ' ByRef.
            PI_HdStruct.DATA_NO = Saiban.DATA_NO
            ' Under input numbering the caller's DEN_NO is kept.
            If Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then PI_HdStruct.DEN_NO = Saiban.DEN_NO

            ' The total is rebuilt from scratch. An Add line of 10000 and a Skip line of 330 give
            ' 10000.
            PI_HdStruct.TOTAL_KIN = 0
            For Each bd As gtypNykBd In PI_HdStruct.Bd
                If bd.KousinSiji = enmKouSiji.Add Then PI_HdStruct.TOTAL_KIN += bd.KIN
            Next

            'ヘッダー
            With PI_HdStruct
                ' @p19 fills both TRK_YMD and MNT_YMD, and CNTER starts at 0. On any failure
                ' RunWrite has already set the message and table name.
                If RunWrite("D71_NYUKN_HD", .DATA_NO, PO_ErrMsg, PO_ErrTableNm,
                            "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SETL_YMD, MON_SIMYMD, SIME_YMD, SEQSK_CD, TOKSK_CD, " &
                            "TOKSK_NM1, TOKSK_NM2, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_NM1, TEKI_NM2, IMPORT_FL, FURI_OYA_DATA_NO, TOTAL_KIN, " &
                            "TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, " &
                            "@p14, @p15, @p16, @p17, @p18, @p19, @p19, @p20, 0)",
                            .KAISYA_CD, .DATA_NO, .DEN_NO, .DEN_YMD, .SETL_YMD, .MON_SIMYMD, .SIME_YMD, .SEQSK_CD, .TOKSK_CD,
                            .TOKSK_NM1, .TOKSK_NM2, .TAN_CD, .BUKA_CD, .JIGYOU_CD, .TEKI_NM1, .TEKI_NM2, CInt(.IMPORT_FL), .FURI_OYA_DATA_NO, .TOTAL_KIN,
                            dtmMnt, .INPMAN) <> 0 Then Exit Try
            End With

            '明細
            For Each bd As gtypNykBd In PI_HdStruct.Bd
                ' Only Add lines are inserted, with the caller's MEI_SEQ and LINE_NO.
                If bd.KousinSiji <> enmKouSiji.Add Then Continue For
                If RunWrite("D72_NYUKN_BD", PI_HdStruct.DATA_NO, PO_ErrMsg, PO_ErrTableNm,
                            "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI, KOZA_CD, KAZEI_CD, ZEIRIT, BIKOU, " &
                            "TRK_YMD, MNT_YMD, INPMAN, CNTER) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p12, @p13, 0)",
                            PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, bd.MEI_SEQ, bd.LINE_NO, bd.DENKU_CD, bd.KIN, bd.ZEIOFF, bd.ZEI,
                            bd.KOZA_CD, bd.KAZEI_CD, bd.ZEIRIT, bd.BIKOU, dtmMnt, bd.INPMAN) <> 0 Then Exit Try
            Next

            '累計（売掛・請求は伝区の売掛符号、前受は前受符号を掛ける）
            If InsertRuikei("R11_URINYUKN", "DEN_YMD", "URIK_FUGO", PI_HdStruct, dtmMnt, PO_ErrMsg, PO_ErrTableNm) <> 0 Then Exit Try
            ' The totals are built by selecting the header and lines written above, so they must
            ' come after those inserts. For R12 the date column is filled from SIME_YMD.
            If InsertRuikei("R12_SEIQ", "SEIQ_YMD", "URIK_FUGO", PI_HdStruct, dtmMnt, PO_ErrMsg, PO_ErrTableNm) <> 0 Then Exit Try
            ' Payment types with a MUKE_FUGO of 0 produce no R14 row.
            If InsertRuikei("R14_URINYUKNMAE", "DEN_YMD", "MUKE_FUGO", PI_HdStruct, dtmMnt, PO_ErrMsg, PO_ErrTableNm) <> 0 Then Exit Try

            If PI_CanCommit Then
                If m_Com01.Commit() <> Com01Def.Com01Err.Ok Then
                    ' The flag is cleared before Exit Try, so Finally does not roll back after a
                    ' failed commit.
                    IsBgnTran = False
                    PO_ErrMsg = "トランザクションの確定に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = False
            End If
            rc = RTN_OK

        Catch ex As Exception
            PO_ErrMsg = ErrMsgOf(ex)
        Finally
            ' Reached with the flag set only when a step failed or threw after this method began
            ' its transaction; the whole payment is then rolled back.
            If IsBgnTran Then m_Com01.RollBack()
        End Try
        Return rc
    End Function

    '累計テーブルへ入金伝票の伝区ごとの金額（符号付き）を書く。符号が 0 の伝区は書かない。
    '入金の税は明細ごとの税のため、消費税（ZEI）と一括税（IKKATUZEI）の両方に入れる。
    Private Function InsertRuikei(ByVal PI_Table As String, ByVal PI_YmdCol As String, ByVal PI_FugoCol As String, ByRef PI_Hd As gtypNykHd,
                                  ByVal PI_MntYmd As Date, ByRef PO_ErrMsg As String, ByRef PO_ErrTableNm As String) As Integer
        ' Inserts one row per payment type by joining the stored header and lines to C06_DENKU and
        ' multiplying the sums by the chosen sign column. For example, two type-610 lines with
        ' ZEIOFF 1000 and 2000 and a sign of -1 give one row with ZEIOFF -3000. INPMAN comes from
        ' FK01.gstrInpMan, not from the header.
        Return RunWrite(PI_Table, PI_Hd.DATA_NO, PO_ErrMsg, PO_ErrTableNm,
                        "INSERT INTO " & PI_Table & " (KAISYA_CD, SEQSK_CD, TOKSK_CD, " & PI_YmdCol & ", JIGYOU_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, " &
                        "ZEIOFF, ZEI, IKKATUZEI, KEIJO_FL, TRK_YMD, MNT_YMD, INPMAN) " &
                        "SELECT NH.KAISYA_CD, NH.SEQSK_CD, NH.TOKSK_CD, NH." & If(PI_YmdCol = "SEIQ_YMD", "SIME_YMD", "DEN_YMD") & ", NH.JIGYOU_CD, @p0, NH.DATA_NO, NB.DENKU_CD, " &
                        "SUM(NB.ZEIOFF) * DK." & PI_FugoCol & ", SUM(NB.ZEI) * DK." & PI_FugoCol & ", SUM(NB.ZEI) * DK." & PI_FugoCol & ", 1, @p1, @p1, @p2 " &
                        "FROM D71_NYUKN_HD AS NH " &
                        " INNER JOIN D72_NYUKN_BD AS NB ON NB.KAISYA_CD = NH.KAISYA_CD AND NB.DATA_NO = NH.DATA_NO " &
                        " INNER JOIN C06_DENKU AS DK ON DK.KAISYA_CD = NB.KAISYA_CD AND DK.DENKU_CD = NB.DENKU_CD " &
                        "WHERE DK." & PI_FugoCol & " <> 0 AND NH.KAISYA_CD = @p3 AND NH.DATA_NO = @p4 " &
                        "GROUP BY NH.KAISYA_CD, NH.SEQSK_CD, NH.TOKSK_CD, NH.SIME_YMD, NH.DEN_YMD, NH.JIGYOU_CD, NH.DATA_NO, NB.DENKU_CD, DK." & PI_FugoCol,
                        C_DEN_BNR_CD, PI_MntYmd, FK01.gstrInpMan, PI_Hd.KAISYA_CD, PI_Hd.DATA_NO)
    End Function

    '更新系 SQL を 1 本実行する。失敗したらメッセージとテーブル名を返す
    Private Function RunWrite(ByVal PI_Table As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, ByRef PO_ErrTableNm As String,
                              ByVal PI_Sql As String, ByVal ParamArray PI_Params() As Object) As Integer
        ' Every failure returns -255 whatever the Com01Err code, so callers only test for
        ' non-zero.
        Select Case m_Com01.RunSql(PI_Sql, 0, PI_Params)
            Case Com01Def.Com01Err.Ok
                Return 0
            Case Com01Def.Com01Err.PrKeyErr
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
            Case Com01Def.Com01Err.LockErr
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
            Case Else
                PO_ErrMsg = "入金データの更新に失敗しました。"
        End Select
        PO_ErrMsg &= vbCrLf & "(" & PI_Table & "　入金データNo[" & PI_DataNo & "])"
        PO_ErrTableNm = PI_Table
        Return -255
    End Function

    '********************************************************************************
    '機能      : 入金伝票 1 件を削除する（明細、消込、累計の入金分も消す）
    '引数      : PI_MntYmd    - 更新日時（未使用時は ""）
    '            PI_CanCommit - True ならここでトランザクションを開始・確定する
    '戻り値    : 0:正常 0以外:エラー
    '********************************************************************************
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypNykHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim rc As Integer = RTN_ERR
        Dim IsBgnTran As Boolean = False
        Dim strTable As String = ""
        ' Nothing becomes "".
        Dim strKaisya As String = If(PI_HdStruct.KAISYA_CD, "") & ""

        PO_ErrMsg = ""
        Try
            ' A blank company code falls back to the current company.
            If strKaisya = "" Then strKaisya = FK01.gstrKaiCd
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                IsBgnTran = True
            End If

            ' The header row is locked first, so competing work on this payment stops before any
            ' dependent row is removed. The counter is not checked because PI_OldCnter stays -1.
            Select Case Lock_D71_NYUKN_HD(strKaisya, PI_HdStruct.DATA_NO, PO_ErrMsg)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "対象の入金データは他端末もしくは自端末により削除されています。" & vbCrLf & "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Else
                    ' Other codes keep the message already set by Lock_D71_NYUKN_HD.
                    Exit Try
            End Select

            ' Deletion order is match-ups, then totals, then lines, then the header last.
            If RunWrite("D16_URI_KESI", PI_HdStruct.DATA_NO, PO_ErrMsg, strTable, "DELETE FROM D16_URI_KESI WHERE KAISYA_CD = @p0 AND NYUKN_DATA_NO = @p1", strKaisya, PI_HdStruct.DATA_NO) <> 0 Then Exit Try
            ' Total rows are matched on DEN_BNR_CD '6' as well as DATA_NO, so rows of other
            ' document kinds with the same DATA_NO are left alone.
            For Each strRuikei As String In New String() {"R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE"}
                If RunWrite(strRuikei, PI_HdStruct.DATA_NO, PO_ErrMsg, strTable, "DELETE FROM " & strRuikei & " WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1 AND DATA_NO = @p2",
                            strKaisya, C_DEN_BNR_CD, PI_HdStruct.DATA_NO) <> 0 Then Exit Try
            Next
            If RunWrite("D72_NYUKN_BD", PI_HdStruct.DATA_NO, PO_ErrMsg, strTable, "DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", strKaisya, PI_HdStruct.DATA_NO) <> 0 Then Exit Try
            If RunWrite("D71_NYUKN_HD", PI_HdStruct.DATA_NO, PO_ErrMsg, strTable, "DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", strKaisya, PI_HdStruct.DATA_NO) <> 0 Then Exit Try

            If PI_CanCommit Then
                ' Cleared before Commit, so a failed commit is not followed by a rollback in
                ' Finally.
                IsBgnTran = False
                If m_Com01.Commit() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの確定に失敗しました。"
                    Exit Try
                End If
            End If
            rc = RTN_OK

        Catch ex As Exception
            PO_ErrMsg = ErrMsgOf(ex)
        Finally
            If IsBgnTran Then m_Com01.RollBack()
        End Try
        Return rc
    End Function

    '********************************************************************************
    '機能      : 入金ヘッダーを更新ロックする（トランザクションの中で呼ぶ）
    '引数      : PI_OldCnter - 読込時のカウンタ（-1 は比較しない）
    '戻り値    : Com01Err.Ok / Inv（データなし） / LockErr（他で処理中） / RTN_TIMEOVER（他で更新済） / Err
    '********************************************************************************
    Public Function Lock_D71_NYUKN_HD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        Try
            ' UPDLOCK holds the row until the surrounding transaction ends, so the lock lasts only
            ' when the caller has one open.
            Dim enmRtn As Com01Def.Com01Err = m_Com01.ExecuteAdapter("SELECT CNTER FROM D71_NYUKN_HD WITH (UPDLOCK) WHERE KAISYA_CD = @p0 AND DATA_NO = @p1",
                                                                     ds, "", PI_KaisyaCd, PI_DataNo)
            Select Case enmRtn
                Case Com01Def.Com01Err.Ok
                    ' A document read with CNTER 3 that now holds 4 returns RTN_TIMEOVER. A value
                    ' of -1 skips the check.
                    If PI_OldCnter <> -1 AndAlso CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "対象の入金データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                        Return RTN_TIMEOVER
                    End If
                ' Inv returns with an empty message; DeleteOneDenpyo supplies its own wording for
                ' this case.
                Case Com01Def.Com01Err.Inv
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                Case Else
                    PO_ErrMsg = "対象の入金データのロックに失敗しました。" & vbCrLf & "(入金データヘッダ　データNo[" & PI_DataNo & "])"
            End Select
            ' The Com01Err code is returned as an Integer, so callers compare it with Com01Err
            ' values, not with 0 or -255.
            Return enmRtn

        Catch ex As Exception
            PO_ErrMsg = ErrMsgOf(ex)
            ' A thrown exception is reported as Com01Err.Err.
            Return Com01Def.Com01Err.Err
        Finally
            ds.Dispose()
        End Try
    End Function

    '********************************************************************************
    '機能      : 消込 1 件（売上・契約の明細と入金の組）を追加する
    '引数      : PI_DenBnrCd - 伝票分類（売上 '5'、契約 'H'）
    '戻り値    : 0:正常 0以外:エラー
    '********************************************************************************
    Public Function Insert_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_MeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, ByVal PI_KesiKin As Decimal, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' The table-name argument is a literal, so RunWrite's name output is discarded. The number
        ' shown in the message is the payment's data number. A blank PI_MntYmd stamps the current
        ' time.
        Return RunWrite("D16_URI_KESI", PI_NykDataNo, PO_ErrMsg, "",
                        "INSERT INTO D16_URI_KESI (KAISYA_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO, KESI_KIN, TRK_YMD, MNT_YMD, INPMAN) " &
                        "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p6, @p7)",
                        PI_KaisyaCd, PI_DenBnrCd, PI_DataNo, PI_MeiSeq, PI_NykDataNo, PI_KesiKin, DbTime(PI_MntYmd), FK01.gstrInpMan)
    End Function

    '********************************************************************************
    '機能      : 消込 1 件の消込金額を更新する
    '戻り値    : 0:正常 Com01Err.LockErr:更新する行がない（排他エラー扱い。呼出元は追加する） 他:エラー
    '********************************************************************************
    Public Function Update_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_MeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, ByVal PI_KesiKin As Decimal, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim intCnt As Integer
        PO_ErrMsg = ""
        ' intCnt receives the number of rows the UPDATE changed.
        Select Case m_Com01.RunSql("UPDATE D16_URI_KESI SET KESI_KIN = @p0, MNT_YMD = @p1, INPMAN = @p2 " &
                                   "WHERE KAISYA_CD = @p3 AND DEN_BNR_CD = @p4 AND DATA_NO = @p5 AND MEI_SEQ = @p6 AND NYUKN_DATA_NO = @p7",
                                   intCnt, PI_KesiKin, DbTime(PI_MntYmd), FK01.gstrInpMan, PI_KaisyaCd, PI_DenBnrCd, PI_DataNo, PI_MeiSeq, PI_NykDataNo)
            Case Com01Def.Com01Err.Ok
                ' Zero rows means no match-up row has these five key values.
                If intCnt = 0 Then
                    '該当行なし（排他エラー）
                    PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                    Return Com01Def.Com01Err.LockErr
                End If
                Return 0
            Case Com01Def.Com01Err.LockErr
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                ' A lock failure returns -255, not LockErr, so the caller can tell "row missing"
                ' apart from "row busy".
                Return -255
            Case Else
                PO_ErrMsg = "売上消込データの更新に失敗しました。" & vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                Return -255
        End Select
    End Function

    '********************************************************************************
    '機能      : 消込 1 件を削除する（行がなくても正常）
    '戻り値    : 0:正常 0以外:エラー
    '********************************************************************************
    Public Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_MeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' All five key columns must match, so only the rows of that exact line and payment pair
        ' are removed.
        Return RunWrite("D16_URI_KESI", PI_NykDataNo, PO_ErrMsg, "",
                        "DELETE FROM D16_URI_KESI WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = @p1 AND DATA_NO = @p2 AND MEI_SEQ = @p3 AND NYUKN_DATA_NO = @p4",
                        PI_KaisyaCd, PI_DenBnrCd, PI_DataNo, PI_MeiSeq, PI_NykDataNo)
    End Function

End Class
