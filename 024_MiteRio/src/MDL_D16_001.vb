' Loads one payment header, the sales slips and contracts of the same billing party, and their
' existing allocation rows into module-level structures, then writes the allocations edited on
' screen back to the database. Read_NykData has to run first, because GetMikesiZanGak,
' Read_UriKesiData, the SQL builders and the insert helper all read g_NykHd (DATA_NO, SEQSK_CD,
' DEN_YMD, DEN_NO). Read_UriKesiData turns one ordered, flat query result into a three-level tree
' of slip, detail and allocation arrays, each 1-based with slot 0 unused. UpdateDbFromArray walks
' that tree inside one transaction and writes only the details flagged as changed.
Namespace MiteRio
Module MDL_D16_001

    ''' <summary>
    ''' Shared instance whose Lock_D71_NYUKN_HD and Delete, Update and Insert D16_URI_KESI methods
    ''' UpdateDbFromArray calls; nothing in this module assigns it, so it must be set before a save.
    ''' </summary>
    Public m_clsNyk As CLS_D71_Nyk
    Public g_bD16_OkClick As Boolean = False

    ''' <summary>
    ''' Mode the screen was started in. Only AfterEdit changes behaviour in this module: it makes
    ''' GetMikesiZanGak leave the payment with g_NykHd.DATA_NO out of both of its sums.
    ''' </summary>
    Public Enum genmStartUpMode
        Menu = 0
        AfterAdd = 1
        AfterEdit = 2
    End Enum

    ''' <summary>
    ''' Allocation status. The values 0, 1 and 2 let statuses be added up: a slip whose details are
    ''' all All sums to 2 × detail count, and one whose details are all Mi sums to 0.
    ''' Read_UriKesiData does this in memory, and MakeSql_HdKesiKbn does it in SQL with the values
    ''' written in as literals, so renumbering would change both results.
    ''' </summary>
    Public Enum genmKesiKbn
        Mi = 0
        Itibu = 1
        All = 2
    End Enum

    Public g_nStartUpMode As genmStartUpMode

    ''' <summary>
    ''' Payment header row joined with its customer master row, plus the closing balance fields that
    ''' GetMikesiZanGak fills in a separate step.
    ''' </summary>
    Public Structure gtypNykHd
        Dim DATA_NO As Integer             '  入金データ.データNo
        Dim DEN_YMD As String              '  入金データ.伝票日付
        Dim DEN_NO As Integer              '  入金データ.伝票No
        Dim SEQSK_CD As String             '  入金データ.請求先コード
        Dim TOKSK_CD As String             '  入金データ.得意先コード
        Dim CNTER As Integer               '  入金データ.カウンタ

        ''' <summary>
        ''' Total of all D72 body amounts for the payment, produced by the GROUP BY in Read_NykData.
        ''' </summary>
        Dim GOKEI_KIN As Decimal           '  入金データボディ.金額（合計

        Dim M32_TOKSK_NM1 As String        '  得意先M.得意先名１
        Dim M32_TOKSK_NM2 As String        '  得意先M.得意先名２
        Dim M32_TESUURYO_FL As genmTesuuryoFl   '  得意先M.手数料負担区分
        Dim M32_TEGATA_SITE As Integer     '  得意先M.手形サイト
        Dim M32_SIME_TYPE As genmSimeType  '  得意先M.締処理区分
        Dim M32_SEIQ_SIM_YMD As String     '  得意先M.請求締日
        Dim M32_SOUSAI_SIRSK_CD As String  '  得意先M.相殺先商品コード
        Dim M32_GAIKOKU_FL As genmGaikokuFl '  得意先M.外国為替区分

        Dim M63_SEZN_YMD As String         '  請求先残M.締残年月日
        Dim M63_SEZN_KIN As Decimal        '  請求先残M.前回税込金額 締残金額

        Public Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            CNTER = 0
            GOKEI_KIN = 0
            M32_TOKSK_NM1 = ""
            M32_TOKSK_NM2 = ""
            M32_TESUURYO_FL = genmTesuuryoFl.Touhou
            M32_TEGATA_SITE = 0
            M32_SIME_TYPE = genmSimeType.Tuki
            M32_SEIQ_SIM_YMD = ""
            M32_SOUSAI_SIRSK_CD = ""
            M32_GAIKOKU_FL = genmGaikokuFl.Uti
            M63_SEZN_YMD = ""
            M63_SEZN_KIN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' The payment being allocated. Read_UriKesiData uses its DATA_NO, row by row, to decide
    ''' whether an allocation counts as this payment's (KonKesiKin) or another's (OtherKesiKin). The
    ''' SQL builders use its SEQSK_CD to limit which slips and contracts are read.
    ''' </summary>
    Public g_NykHd As gtypNykHd

    ''' <summary>
    ''' One allocation of a payment to a detail. KESI_KIN and KESI_KIN_Old both receive the loaded
    ''' amount. Insert_KonKesiData_to_UriKesiArray adds an entry with both set to 0 when the current
    ''' payment has no allocation to the detail yet.
    ''' </summary>
    Public Structure gtypUriKesi    '= D16_URI_KESIおよび、同テーブルに関連するD71_NYUKN_HDを保持し、消込に際し、モノクロ黒字の入金データ枠に表示するデータ
        Dim NYK_DATA_NO As Integer      '  D16.入金データ.データNO
        Dim NYK_DEN_NO As Integer       '  D71.入金伝票No
        Dim NYK_DEN_YMD As String       '  D71.入金伝票年月日
        Dim KESI_KIN As Decimal         '  D16.消込金額
        Dim KESI_KIN_Old As Decimal     '  消込金額（照会時の値を保持)

        Sub Initialize()
            NYK_DATA_NO = 0
            NYK_DEN_NO = 0
            NYK_DEN_YMD = ""
            KESI_KIN = 0
            KESI_KIN_Old = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One sales detail, or the single detail of a contract. After Read_UriKesiData, KesiRui equals
    ''' KonKesiKin plus OtherKesiKin. NykHitIdx_in_UriKesi points at the current payment's entry in
    ''' UriKesi (index 1 or higher), and UpdateDbFromArray uses that entry to get the payment number
    ''' it writes.
    ''' </summary>
    Public Structure gtypUriBd      '= D12_URI_BDに関連するD16_URI_KESI情報を保持し、消込済の売上データ枠に表示されるデータ
        '---- 売上明細 のデータ項目 -----------------------------------------
        Dim MEI_SEQ As Integer          '  D12.売上明細.明細SEQ
        Dim LINE_NO As Integer          '  D12.売上明細.行NO
        Dim DENKU_CD As String          '  D12.売上明細.伝区コード
        Dim DENKU_RM As String          '  C06.伝区名．伝区略名
        Dim ZEIDEN_FL As genmZeidenFl   '  C06.伝区名．税伝区分
        Dim KAZEI_RM As String          '  M01.課税名．課税略名
        Dim ZEIRIT As Integer           '  D12.売上明細.税率　の値
        Dim HIN_CD As String            '  D12.売上明細.商品コード
        Dim HIN_NM1 As String           '  D12.売上明細.品名１
        Dim KIKAKU As String            '  D12.売上明細.規格
        Dim SUR As Decimal              '  D12.売上明細.数量
        Dim TANI_NM As String           '  D12.売上明細.単位名 
        Dim TANKA As Decimal            '  D12.売上明細.単価 
        Dim KIN As Decimal              '  D12.売上明細.金額 
        Dim ZEIOFF As Decimal           '  D12.売上明細.税オフ
        Dim ZEI As Decimal              '  D12.売上明細.消費税金額
        Dim IKKATUZEI As Decimal        '  D12.売上明細.一括額

        '---- 売上データ明細の消込基準額 ---------
        Dim MeiKin As Decimal           '  消込金額算出の基準値

        '---- 消込状況に関する項目 --------------------------
        Dim KonKesiKin As Decimal       '  今回の消込で指定した消込金額
        Dim OtherKesiKin As Decimal     '  他の消込(全てのD16_URI_KESI.消込金額総額は、KESI_RUI として取得し、減じることで取得)
        Dim KesiRui As Decimal          '  売上明細の現在の消込累計額
        Dim KesiKbn As genmKesiKbn      '  売上明細の消込状況区分   [A:全額消込済 B: 消込なし　C:一部消込]
        Dim HenkoFlg As Boolean         '  この明細データが編集され、消込状況が変更されている場合、True
        ''' <summary>
        ''' Entries are in D71.DEN_YMD, then NYUKN_DATA_NO order, starting at index 1. Initialize
        ''' makes this a one-slot array, so slot 0 is a placeholder and Length - 1 is the entry
        ''' count.
        ''' </summary>
        Dim UriKesi() As gtypUriKesi     '  D16_URI_KESI にて この売上伝票明細の消込に使用されている入金データについての情報
        Dim NykHitIdx_in_UriKesi As Integer     '  UriKesi() のうち、この入金データのインデックス

        Sub Initialize()
            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            DENKU_RM = ""
            ZEIDEN_FL = genmZeidenFl.NrmLine
            KAZEI_RM = ""
            ZEIRIT = 0
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            SUR = 0
            TANI_NM = ""
            TANKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            MeiKin = 0
            KonKesiKin = 0
            OtherKesiKin = 0
            KesiRui = 0
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False
            ReDim UriKesi(0)
            NykHitIdx_in_UriKesi = 0
        End Sub
    End Structure

    ''' <summary>
    ''' One sales slip (DEN_BNR_CD '5') or contract (DEN_BNR_CD 'H', DEN_BNR_NM '契約') with its
    ''' details. KonKesiKin, OtherKesiKin and KesiRui grow by the same amounts added to the details,
    ''' so after loading each equals the total over its details. Read_UriKesiData and
    ''' UpdateDbFromArray test DEN_BNR_NM = '契約' to treat contracts differently.
    ''' </summary>
    Public Structure gtypUriHd      '= 売上請求・契約データを保持し、消込済の売上データ枠に表示されるデータ
        Dim DEN_BNR_CD As String            '  D11.伝票分区コード / 契約データの場合はH
        Dim DEN_BNR_NM As String            '  C10.伝票分区名 / 契約データの場合"契約"固定 

        '---- 売上請求・契約データにて、画面に表示 [また、画面表示不能時にメニューに戻る際、メニューに表示するデータ] するデータ項目 --
        Dim DATA_NO As Integer          '  D11 or D45.データNO
        Dim DEN_YMD As String           '  D11 or D45.伝票日付
        Dim DEN_NO As Integer           '  D11 or D45.伝票No
        Dim TOKSK_CD As String          '  D11 or D45.得意先コード
        Dim TOKSK_NM1 As String         '  D11 or D45.得意先名1
        Dim TOKSK_NM2 As String         '  D11 or D45.得意先名2
        Dim TOKSK_RM As String          '  M32.得意先略名
        Dim GENKAKE_FL As genmGenKakeFl '  D11 or D45.現掛区分
        Dim TAX_PROC_FL As genmTaxProcFl    '  D11 or D45.消費税処理区分
        '---- 売上伝票のみの項目 -------------------
        Dim JDATA_NO As Integer     '  D11.受注データNo
        Dim JYU_NO As String        '  D11.受注No
        '--------------------------------------------
        Dim TAN_CD As String        '  D11 or D45.担当者コード
        Dim TAN_RM As String        '  D11 or D45.担当者略名
        Dim SIME_YMD As String      '  D11 or D45.締年月日
        Dim KEIJO_FL As genmKeijoFl '  D11 or D45.計上済フラグ
        Dim DEN_FL As Integer       '  D11 or D45.伝票フラグ
        Dim TENSO_FL As genmTensoFl '  D11 or D45.転送済フラグ
        Dim SEIQ_FL As Integer      '  D11 or D45.請求書発行済フラグ
        Dim CNTER As Integer        '  D11 or D45.カウンタ
        ''' <summary>
        ''' -1 for slips without a linked order header, through ISNULL in MakeSqlRead, and a fixed
        ''' -1 for every contract row from MakeSqlRead_Kyk.
        ''' </summary>
        Dim CNTER_Jyu As Integer    '  D11のみ : D06.カウンタ

        '---- 消込処理関連 ------
        Dim DenKin As Decimal       '  消込対象案として上がっている売上明細の合計
        Dim KonKesiKin As Decimal   '  今回の消込において、指定された消込金額
        Dim OtherKesiKin As Decimal '  他の消込として登録済みの消込額
        Dim KesiRui As Decimal      '  D16の消込累計額
        Dim KesiKbn As genmKesiKbn  '  消込状況区分  [A:全額消込済 B: 消込なし　C:一部消込]

        '---- 画面編集（消込状況の変化を受けて、フォント、背景色の変化を行う)時や、
        '     DBアップデート時に、変更対象を判断するためのフラグ -----
        Dim HenkoFlg As Boolean     ' 編集フラグ

        '---- 売上伝票明細・同シリーズのデータ中、入金データにより消込を行う対象となる明細データ (Bd)--------
        Dim UriBd() As gtypUriBd

        Sub Initialize()
            DEN_BNR_CD = ""
            DEN_BNR_NM = ""
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            GENKAKE_FL = genmGenKakeFl.Kake
            TAX_PROC_FL = genmTaxProcFl.Nasi
            JDATA_NO = 0
            JYU_NO = ""
            TAN_CD = ""
            TAN_RM = ""
            SIME_YMD = ""
            KEIJO_FL = genmKeijoFl.Mi
            DEN_FL = 0
            TENSO_FL = genmTensoFl.Mi
            SEIQ_FL = 0
            CNTER = 0
            CNTER_Jyu = 0

            DenKin = 0
            KonKesiKin = 0
            OtherKesiKin = 0
            KesiRui = 0
            KesiKbn = genmKesiKbn.Mi
            HenkoFlg = False

            ' Details start at index 1, so this single slot 0 is a placeholder. Loops over UriBd
            ' run from 1 to Length - 1, and a length of 1 means no details.
            ReDim UriBd(0)
        End Sub
    End Structure
    Public g_UriHd As gtypUriHd

    Public g_UriBd As gtypUriBd

    ''' <summary>
    ''' Filter for Read_UriKesiData. The three KesiKbn flags choose which allocation statuses to
    ''' show, and all three False is treated the same as all three True. A blank date bound adds no
    ''' condition. The SimeYmd bounds go through Com06.Com06_DDto99 before comparison, and SeznYmd
    ''' is always applied as a strict lower bound on SIME_YMD.
    ''' </summary>
    Public Structure gtypReadJoken
        Dim KesiKbn_Mi As Boolean               '  消込状況[A:全額消込済 B: 消込なし　C:一部消込]　時の明細の表示有無
        Dim KesiKbn_Itibu As Boolean            '  消込状況[A:全額消込済 B: 消込なし　C:一部消込]　時の明細の表示有無
        Dim KesiKbn_All As Boolean              '  消込状況[A:全額消込済 B: 消込なし　C:一部消込]　時の明細の表示有無
        Dim UriYmd_Fr As String                 '  売上データの年月日(From)
        Dim UriYmd_To As String                 '  売上データの年月日(To)
        Dim SimeYmd_Fr As String                '  締年月日(From)
        Dim SimeYmd_To As String                '  締年月日(To)

        Dim SeznYmd As String                '  締め残年月日

        Sub Initialize()
            KesiKbn_Mi = False
            KesiKbn_Itibu = False
            KesiKbn_All = False
            UriYmd_Fr = ""
            UriYmd_To = ""
            SimeYmd_Fr = ""
            SimeYmd_To = ""

            SeznYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Loads one payment header into g_NykHd, adding up its body amounts and joining the customer
    ''' master. Returns 0 on success, 15 when the query reports Inv, and -255 with PO_ErrMsg set on
    ''' any other failure or exception. Both joins are INNER, so a payment with no body rows or no
    ''' matching customer row produces no row.
    ''' </summary>
    Public Function Read_NykData(ByVal PI_NykDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const FNAME As String = "Read_NykData"
        Dim RtnCode As Integer = -255

        Dim strSQL As New System.Text.StringBuilder
        Dim D71_ds As DataSet = Nothing
        Dim D71_dr As DataRow

        Dim RET As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            ' Cleared before the query, so after any failure g_NykHd holds these defaults and no
            ' data from an earlier payment.
            g_NykHd.Initialize()

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            strSQL.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            strSQL.AppendLine(" SUM(D72.KIN) AS GOKEI_KIN, ")
            strSQL.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            strSQL.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            strSQL.AppendLine(" M32.SIME_TYPE, M32.SEIQ_SIM_YMD, ")
            strSQL.AppendLine(" M32.SOUSAI_SIRSK_CD, ")
            strSQL.AppendLine(" M32.GAIKOKU_FL ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS D71 ")
            strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS D72 ON ")
            strSQL.AppendLine("  (D71.KAISYA_CD = D72.KAISYA_CD AND ")
            strSQL.AppendLine("   D71.DATA_NO = D72.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("  (D71.KAISYA_CD = M32.KAISYA_CD AND ")
            strSQL.AppendLine("   D71.TOKSK_CD = M32.TOKSK_CD) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D71.DATA_NO = " & PI_NykDataNo & " AND ")
            strSQL.AppendLine(" D71.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D71.DATA_NO, D71.DEN_YMD, D71.DEN_NO, ")
            strSQL.AppendLine(" D71.SEQSK_CD, D71.TOKSK_CD, D71.CNTER, ")
            strSQL.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, ")
            strSQL.AppendLine(" M32.TESUURYO_FL, M32.TEGATA_SITE, ")
            strSQL.AppendLine(" M32.SIME_TYPE, M32.SEIQ_SIM_YMD, ")
            strSQL.AppendLine(" M32.SOUSAI_SIRSK_CD, ")
            strSQL.AppendLine(" M32.GAIKOKU_FL ")

            D71_ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, D71_ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    RtnCode = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "入金データ、得意先マスタの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' Only the first row is read. DATA_NO plus KAISYA_CD select one header, and the GROUP
            ' BY folds its body rows into that single row.
            D71_dr = D71_ds.Tables(0).Rows(0)

            With g_NykHd
                .DATA_NO = D71_dr.Item("DATA_NO")
                .DEN_YMD = CStr(D71_dr.Item("DEN_YMD")).Trim
                .DEN_NO = D71_dr.Item("DEN_NO")
                .SEQSK_CD = CStr(D71_dr.Item("SEQSK_CD")).Trim
                .TOKSK_CD = CStr(D71_dr.Item("TOKSK_CD")).Trim
                .CNTER = D71_dr.Item("CNTER")
                .GOKEI_KIN = D71_dr.Item("GOKEI_KIN")
                .M32_TOKSK_NM1 = CStr(D71_dr.Item("TOKSK_NM1")).Trim
                .M32_TOKSK_NM2 = CStr(D71_dr.Item("TOKSK_NM2")).Trim
                .M32_TESUURYO_FL = D71_dr.Item("TESUURYO_FL")
                .M32_TEGATA_SITE = D71_dr.Item("TEGATA_SITE")
                .M32_SIME_TYPE = D71_dr.Item("SIME_TYPE")
                .M32_SEIQ_SIM_YMD = CStr(D71_dr.Item("SEIQ_SIM_YMD")).Trim
                .M32_SOUSAI_SIRSK_CD = CStr(D71_dr.Item("SOUSAI_SIRSK_CD")).Trim
                .M32_GAIKOKU_FL = D71_dr.Item("GAIKOKU_FL")
            End With

            RtnCode = 0

        Catch ex As Exception
            ' The message is the exception text plus the type and name taken from frame 0 of a new
            ' stack trace, which is this method. Every method in the module uses the same pattern.
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Errors raised by disposal are swallowed, so they cannot replace the return code or
            ' message set above.
            Try
                If D71_ds IsNot Nothing Then
                    D71_ds.Dispose()
                    D71_ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Computes what is still unallocated for a billing party: payments dated after the closing
    ''' balance date, minus the allocations of those payments to sales also dated after it, minus
    ''' the closing balance. Example: payments 500,000, allocations 320,000 and closing balance
    ''' 100,000 give PO_Kin = 80,000. An Inv from any of the three queries returns 0 at once with
    ''' PO_Kin still 0, because PO_Kin is assigned only at the end.
    ''' </summary>
    Public Function GetMikesiZanGak(ByVal PI_SeqskCd As String, _
                                    ByVal PI_KjnYmd As String, _
                                    ByRef PO_Kin As Decimal, _
                                    ByRef PO_NykHd As gtypNykHd, _
                                    ByRef PO_ErrMsg As String) As Integer
        Const FNAME As String = "GetMikesiZanGak"
        Dim RtnCode As Integer = -255

        Dim RET As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_Kin = 0
            PO_ErrMsg = ""

            ' These global fields are cleared, but the loaded values are written to PO_NykHd. They
            ' reach g_NykHd only when the caller passes g_NykHd itself as PO_NykHd.
            g_NykHd.M63_SEZN_YMD = ""
            g_NykHd.M63_SEZN_KIN = 0

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" ST_SEZN_YMD, ")
            strSQL.AppendLine(" ST_SEZN_KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M63_SEQSK_ZAN ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    RtnCode = 0
                    Exit Try
                Case Else
                    PO_ErrMsg = "請求先残高ファイルの読み込みに失敗しました"
                    Exit Try
            End Select

            ' The balance date becomes the exclusive lower bound for both sums below, so only
            ' activity after the last closing is counted.
            PO_NykHd.M63_SEZN_YMD = CStr(ds.Tables(0).Rows(0)("ST_SEZN_YMD")).Trim
            PO_NykHd.M63_SEZN_KIN = ds.Tables(0).Rows(0)("ST_SEZN_KIN")

            '-----------------------------------------------
            '   入金残を取得
            '-----------------------------------------------
            ''  入金から未消込金額を求める
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' An aggregate without GROUP BY returns one row even when nothing matches, and ISNULL
            ' turns that row's NULL sum into 0. Rows(0) is therefore present whenever the query
            ' succeeds.
            strSQL.AppendLine(" ISNULL((SUM(D72.KIN)), 0) AS NYU_KIN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS D71  ")
            strSQL.AppendLine(" LEFT JOIN D72_NYUKN_BD AS D72 ON ")
            strSQL.AppendLine("  D72.DATA_NO = D71.DATA_NO AND ")
            strSQL.AppendLine("  D72.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "'")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D71.SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            strSQL.AppendLine(" D71.DEN_YMD > '" & EscSql(PO_NykHd.M63_SEZN_YMD) & "' AND ")
            ' When PI_KjnYmd is not blank it is an exclusive upper bound on the payment date. When
            ' it is blank there is no upper bound.
            If PI_KjnYmd.Trim <> "" Then
                strSQL.AppendLine(" D71.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If
            ' In AfterEdit mode the payment being edited is left out, so its own amount is not
            ' included in the remaining total.
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                strSQL.AppendLine(" D71.DATA_NO <> " & g_NykHd.DATA_NO & " AND ")
            End If
            strSQL.AppendLine(" D71.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    RtnCode = 0
                    Exit Try
                Case Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    Exit Try
            End Select
            Dim decNyukin As Decimal = ds.Tables(0).Rows(0)("NYU_KIN")


            '-----------------------------------------------
            '   消込額を取得
            '-----------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("  ISNULL((SUM(D16.KESI_KIN)), 0) AS KESI_KIN  ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS D71  ")
            strSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON  ")
            strSQL.AppendLine("  D16.NYUKN_DATA_NO= D71.DATA_NO AND ")
            strSQL.AppendLine("  D16.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON  ")
            strSQL.AppendLine("  D11.DATA_NO = D16.DATA_NO AND ")
            strSQL.AppendLine("  D11.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D71.SEQSK_CD = '" & EscSql(PI_SeqskCd) & "' AND ")
            ' Testing D11.DEN_YMD in the WHERE clause drops any allocation row with no matching
            ' D11 header, because a comparison with NULL is not true. The LEFT JOIN to D11
            ' therefore acts as an inner join for this sum.
            strSQL.AppendLine(" D11.DEN_YMD > '" & EscSql(PO_NykHd.M63_SEZN_YMD) & "' AND ")
            strSQL.AppendLine(" D71.DEN_YMD > '" & EscSql(PO_NykHd.M63_SEZN_YMD) & "' AND ")
            If PI_KjnYmd.Trim <> "" Then
                strSQL.AppendLine(" D71.DEN_YMD < '" & EscSql(PI_KjnYmd) & "' AND ")
            End If
            If g_nStartUpMode = genmStartUpMode.AfterEdit Then
                strSQL.AppendLine(" D71.DATA_NO <> " & g_NykHd.DATA_NO & " AND ")
            End If
            strSQL.AppendLine(" D71.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    RtnCode = 0
                    Exit Try
                Case Else
                    PO_ErrMsg = "消込データの読み込みに失敗しました。"
                    Exit Try
            End Select

            Dim decKesi As Decimal = ds.Tables(0).Rows(0)("KESI_KIN")

            With ds.Tables(0).Rows(0)
                PO_Kin = decNyukin - decKesi - PO_NykHd.M63_SEZN_KIN
            End With

            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '-------------------------------------------------------------------------------
    '   機能：　売上・契約データと消込データを読み込み、配列に格納
    '
    '   返値：    0=成功
    '        -255=例外発生
    '-------------------------------------------------------------------------------
    Public Function Read_UriKesiData(ByVal PI_ReadJoken As gtypReadJoken, _
                                     ByRef PO_UriHd() As gtypUriHd, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Builds PO_UriHd from one query result ordered by slip, detail and allocation. A new
        ' DATA_NO starts a slip, a new MEI_SEQ under it starts a detail, and each non-zero
        ' NYK_DATA_NO adds an allocation. It then gives every detail an entry for the current
        ' payment and works out totals and statuses. It also returns 15 when no rows match, and
        ' -255 with a message when a detail has no tax class name.
        Const FNAME As String = "Read_UriKesiData"
        Dim RtnCode As Integer = -255

        Dim RET As Com01Def.Com01Err

        Dim strSql As String
        Dim ds As DataSet = Nothing

        ' Marker for "no previous row"; it only needs to differ from every real DATA_NO and
        ' MEI_SEQ. Resetting iPre_MeiSeq to it for each new slip ensures the slip's first row
        ' opens a detail, including contract rows whose MEI_SEQ is 0.
        Const MetuNo As Integer = -32768
        Dim iPre_DataNo As Integer = MetuNo
        Dim iPre_MeiSeq As Integer = MetuNo

        Dim iUriCnt As Integer = 0
        Dim iMeiCnt As Integer = 0
        Dim iKesiCnt As Integer = 0
        Dim strUriDataNoCsv As String = ""
        Dim strKykDataNoCsv As String = ""

        Try
            PO_ErrMsg = ""
            ' Index 0 is a placeholder, so a load that finds no slips leaves an array of length 1.
            ReDim PO_UriHd(0)

            '------------------------------------------------
            '　すでに消込で使用しているデータの情報を取得 
            '------------------------------------------------
            If Get_UsedDataNoCollection(g_NykHd.DATA_NO, strUriDataNoCsv, strKykDataNoCsv, PO_ErrMsg) < 0 Then
                ' Only negative codes stop the load here. A 15 from Get_UsedDataNoCollection,
                ' meaning the payment has no allocations yet, continues with both lists empty, so
                ' the queries use only the filter conditions.
                Exit Try
            End If

            '------------------------------------------------------------
            '   処理条件に合致する売上データ明細を抽出 (請求先ベース)
            '------------------------------------------------------------
            strSql = MakeSqlRead(PI_ReadJoken, strUriDataNoCsv)
            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' With the contract option on, the contract query runs into the same DataSet,
                    ' and the loop below reads only Tables(0). The empty-result check comes after
                    ' both queries.
                    If FK01.gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari Then
                        strSql = MakeSqlRead_Kyk(PI_ReadJoken, strKykDataNoCsv)
                        RET = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
                        Select Case RET
                            Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                            Case Else
                                PO_ErrMsg = "契約データの読み込みに失敗しました。"
                                Exit Try
                        End Select
                    End If

                    If ds.Tables(0).Rows.Count = 0 Then
                        RtnCode = 15
                        Exit Try
                    End If
                Case Else
                    PO_ErrMsg = "売上データ、売上消込データの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' This loop depends on the ORDER BY in MakeSqlRead and MakeSqlRead_Kyk. All rows of
            ' one slip, and of one detail within it, must be next to each other, or the slip or
            ' detail would be split into separate entries.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(i)

                '---------------------------------------------
                '   取得レコードのデータNoを判断　ヘッダー処理
                '---------------------------------------------
                If CInt(dr.Item("DATA_NO")) <> iPre_DataNo Then
                    '' ヘッダー項目の設定
                    iUriCnt += 1
                    ' The array grows by one for each new slip. Header fields are taken only from
                    ' the slip's first row, since later rows of the same slip repeat them.
                    ReDim Preserve PO_UriHd(iUriCnt)
                    With PO_UriHd(iUriCnt)
                        .Initialize()
                        .DEN_BNR_CD = dr.Item("DEN_BNR_CD")
                        .DEN_BNR_NM = dr.Item("DEN_BNR_NM")
                        .DATA_NO = dr.Item("DATA_NO")
                        .DEN_YMD = CStr(dr.Item("DEN_YMD")).Trim
                        .DEN_NO = dr.Item("DEN_NO")
                        .TOKSK_CD = CStr(dr.Item("TOKSK_CD")).Trim
                        .TOKSK_NM1 = CStr(dr.Item("TOKSK_NM1")).Trim
                        .TOKSK_NM2 = CStr(dr.Item("TOKSK_NM2")).Trim
                        .TOKSK_RM = CStr(dr.Item("TOKSK_RM")).Trim
                        .GENKAKE_FL = dr.Item("GENKAKE_FL")
                        .TAX_PROC_FL = dr.Item("TAX_PROC_FL")
                        .JDATA_NO = dr.Item("JDATA_NO")
                        .JYU_NO = CStr(dr.Item("JYU_NO")).Trim
                        .TAN_CD = CStr(dr.Item("TAN_CD")).Trim
                        .TAN_RM = CStr(dr.Item("TAN_RM")).Trim
                        .SIME_YMD = Com06.Com06_99toDD(CStr(dr.Item("SIME_YMD")).Trim)
                        .KEIJO_FL = dr.Item("KEIJO_FL")
                        .DEN_FL = dr.Item("DEN_FL")
                        .TENSO_FL = dr.Item("TENSO_FL")
                        .SEIQ_FL = dr.Item("SEIQ_FL")
                        .CNTER = dr.Item("CNTER")
                        .CNTER_Jyu = dr.Item("CNTER_Jyu")

                    End With

                    iPre_DataNo = dr.Item("DATA_NO")
                    ' Counters restart for each slip, so detail and allocation indexes begin again
                    ' at 1.
                    iMeiCnt = 0
                    iPre_MeiSeq = MetuNo
                    iKesiCnt = 0
                End If

                '---------------------------------------------
                '   明細SEQが変わった場合、明細項目を設定
                '---------------------------------------------
                If CInt(dr.Item("MEI_SEQ")) <> iPre_MeiSeq Then

                    ''明細項目の設定
                    iMeiCnt += 1
                    ' The detail array of the current slip grows by one for each new MEI_SEQ. The
                    ' allocation counter is reset once the detail is filled.
                    ReDim Preserve PO_UriHd(iUriCnt).UriBd(iMeiCnt)
                    With PO_UriHd(iUriCnt).UriBd(iMeiCnt)
                        .Initialize()

                        .MEI_SEQ = dr.Item("MEI_SEQ")
                        .LINE_NO = dr.Item("LINE_NO")
                        .DENKU_CD = CStr(dr.Item("DENKU_CD")).Trim
                        .DENKU_RM = CStr(dr.Item("DENKU_RM")).Trim
                        .ZEIDEN_FL = dr.Item("ZEIDEN_FL")
                        ' KAZEI_RM comes from a LEFT JOIN to M01_KAZEI_HD, so a detail whose tax
                        ' code has no match arrives as DBNull. The whole load then stops with
                        ' RtnCode still -255 and a message, and the caller gets no usable tree.
                        If dr.Item("KAZEI_RM") Is System.DBNull.Value Then
                            PO_ErrMsg = "消込対象となる売上伝票の中に課税区分が空白の明細があるため" & vbCrLf & _
                                        "消込処理を行えません"
                            Exit Try
                        Else
                            .KAZEI_RM = CStr(dr.Item("KAZEI_RM")).Trim

                        End If

                        .ZEIRIT = dr.Item("ZEIRIT")
                        .HIN_CD = CStr(dr.Item("HIN_CD")).Trim
                        .HIN_NM1 = CStr(dr.Item("HIN_NM1")).Trim
                        .KIKAKU = CStr(dr.Item("KIKAKU")).Trim
                        .SUR = dr.Item("SUR")
                        .TANI_NM = CStr(dr.Item("TANI_NM")).Trim
                        .TANKA = dr.Item("TANKA")
                        .KIN = dr.Item("KIN")
                        .ZEIOFF = dr.Item("ZEIOFF")
                        .ZEI = dr.Item("ZEI")
                        .IKKATUZEI = dr.Item("IKKATUZEI")

                        ''売上データの明細額項目の設定
                        If PO_UriHd(iUriCnt).DEN_BNR_NM = "契約" Then
                            .MeiKin = .ZEIOFF + .IKKATUZEI
                        Else
                            If .ZEIDEN_FL = genmZeidenFl.ZeiLine Then
                                .MeiKin = .IKKATUZEI
                            Else
                                .MeiKin = .KIN
                            End If
                        End If

                    End With
                    iPre_MeiSeq = dr.Item("MEI_SEQ")

                    iKesiCnt = 0
                End If

                '-------------------------------------
                '   消込データ情報の取得
                '-------------------------------------
                ' 入金データNoが 0 の場合、消込レコードが存在しない
                If CInt(dr.Item("NYK_DATA_NO")) <> 0 Then
                    ''消込項目の設定
                    iKesiCnt += 1
                    ' A detail with no allocations arrives as one row with NYK_DATA_NO 0, through
                    ' ISNULL in the query. That row adds nothing, so UriKesi keeps only its
                    ' placeholder.
                    ReDim Preserve PO_UriHd(iUriCnt).UriBd(iMeiCnt).UriKesi(iKesiCnt)
                    With PO_UriHd(iUriCnt).UriBd(iMeiCnt).UriKesi(iKesiCnt)
                        .Initialize()

                        .NYK_DATA_NO = dr.Item("NYK_DATA_NO")
                        .NYK_DEN_NO = dr.Item("NYK_DEN_NO")
                        .NYK_DEN_YMD = CStr(dr.Item("NYK_DEN_YMD")).Trim
                        .KESI_KIN = dr.Item("KESI_KIN")
                        .KESI_KIN_Old = dr.Item("KESI_KIN")

                    End With


                    ''対象売上データ明細内の消込額集計
                    With PO_UriHd(iUriCnt)

                        ''自入金データからの消込額計
                        If .UriBd(iMeiCnt).UriKesi(iKesiCnt).NYK_DATA_NO = g_NykHd.DATA_NO Then
                            ' Each allocation amount is added to both the slip and its detail,
                            ' split by whether it came from the current payment. Example: a detail
                            ' with 3,000 from this payment and 2,000 from another ends with
                            ' KonKesiKin 3,000, OtherKesiKin 2,000 and KesiRui 5,000.
                            .KonKesiKin += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN
                            .UriBd(iMeiCnt).KonKesiKin += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN

                            .UriBd(iMeiCnt).NykHitIdx_in_UriKesi = iKesiCnt      ''消込明細エリア中での入金データインデックスを記録
                        Else

                            ''他入金データからの消込額計
                            .OtherKesiKin += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN
                            .UriBd(iMeiCnt).OtherKesiKin += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN
                        End If

                        ''消込累計額
                        .KesiRui += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN
                        .UriBd(iMeiCnt).KesiRui += .UriBd(iMeiCnt).UriKesi(iKesiCnt).KESI_KIN

                    End With
                End If

            Next i

            ' Second pass. A detail whose NykHitIdx_in_UriKesi is still 0 has no allocation from
            ' this payment, so a zero-amount entry is inserted in date order and its index is
            ' stored. When this pass succeeds, every detail has an entry that UpdateDbFromArray
            ' can use.
            For j As Integer = 1 To PO_UriHd.Length - 1
                With PO_UriHd(j)
                    For k As Integer = 1 To .UriBd.Length - 1
                        With .UriBd(k)
                            If .NykHitIdx_in_UriKesi = 0 Then
                                ' 消込参照データ中に　自入金データからの消込を追加
                                If Insert_KonKesiData_to_UriKesiArray(.UriKesi, _
                                                                      .NykHitIdx_in_UriKesi, _
                                                                      PO_ErrMsg) <> 0 Then
                                    Exit Try
                                End If
                            End If
                        End With

                    Next k
                End With
            Next j

            '---------------------------------------------------------------------------
            '　伝票総額の設定 / 売上消込累計額のチェック
            '---------------------------------------------------------------------------
            For j As Integer = 1 To PO_UriHd.Length - 1
                With PO_UriHd(j)

                    ' Status total for the slip. With Mi = 0, Itibu = 1 and All = 2, a
                    ' three-detail slip is All only at 6 and Mi only at 0. Example: statuses 2, 1
                    ' and 0 add up to 3, which gives Itibu.
                    Dim iKesiKbnTatimi As Integer = 0

                    For k As Integer = 1 To .UriBd.Length - 1
                        ''伝票計
                        .DenKin += .UriBd(k).MeiKin

                        ''明細別消込状態区分
                        With .UriBd(k)
                            ' All is tested before Mi, so a detail with MeiKin 0 and nothing
                            ' allocated counts as fully allocated. A KesiRui above MeiKin, or of
                            ' the opposite sign, falls through to Itibu.
                            If .KesiRui = .MeiKin Then
                                .KesiKbn = genmKesiKbn.All
                            ElseIf .KesiRui = 0 Then
                                .KesiKbn = genmKesiKbn.Mi
                            Else
                                .KesiKbn = genmKesiKbn.Itibu
                            End If

                            iKesiKbnTatimi += .KesiKbn
                        End With
                    Next k

                    '' 伝票単位ヘッダー消込状況区分の判断
                    If iKesiKbnTatimi = 2 * (.UriBd.Length - 1) Then
                        .KesiKbn = genmKesiKbn.All
                    ElseIf iKesiKbnTatimi = 0 Then
                        .KesiKbn = genmKesiKbn.Mi
                    Else
                        .KesiKbn = genmKesiKbn.Itibu
                    End If

                End With
            Next j

            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Inserts a zero-amount entry for the current payment into P_UriKesi, keeping the order the
    ''' query produced: payment date, then payment DATA_NO. The array is enlarged in place through
    ''' ByRef, and PO_InsertIdx returns the index of the new entry. On an exception PO_InsertIdx
    ''' stays 0 and -255 is returned.
    ''' </summary>
    Private Function Insert_KonKesiData_to_UriKesiArray(ByRef P_UriKesi() As gtypUriKesi, _
                                                        ByRef PO_InsertIdx As Integer, _
                                                        ByRef PO_ErrMsg As String) As Integer
        Const FNAME As String = "Insert_KonKesiData_to_UriKesiArray"
        Dim RtnCode As Integer = -255
        ' The default position is the current Length, which means appending after the last entry
        ' when no later-sorting entry exists.
        Dim iInsertIdx As Integer = P_UriKesi.Length

        Try
            PO_InsertIdx = 0
            PO_ErrMsg = ""

            ' 日付順に並んでいるデータ中、どこに挿入すべきかを調べる
            For i As Integer = 1 To P_UriKesi.Length - 1
                ' The first entry that sorts after this payment, by later date or by the same date
                ' with a larger DATA_NO, marks where the new entry goes. Dates are compared as
                ' strings.
                If g_NykHd.DEN_YMD < P_UriKesi(i).NYK_DEN_YMD OrElse _
                    (g_NykHd.DEN_YMD = P_UriKesi(i).NYK_DEN_YMD And g_NykHd.DATA_NO < P_UriKesi(i).NYK_DATA_NO) Then
                    iInsertIdx = i
                    Exit For
                End If
            Next i

            '' 挿入場所を設けるため要素数を一つ増やす
            ReDim Preserve P_UriKesi(P_UriKesi.Length)


            ''挿入位置以降を一段ずつずらして、挿入場所を作り出す
            If iInsertIdx < P_UriKesi.Length - 1 Then
                ' Entries are shifted from the end backwards, so each is copied before its slot is
                ' overwritten. Example: with entries at 1 and 2 and the payment sorting between
                ' them, iInsertIdx = 2, the array grows to 0..3, entry 2 moves to 3, and slot 2 is
                ' rewritten. When appending, iInsertIdx equals the new last index and nothing
                ' moves.
                For i As Integer = P_UriKesi.Length - 2 To iInsertIdx Step -1
                    P_UriKesi(i + 1) = P_UriKesi(i)
                Next i
            End If

            ''挿入処理
            With P_UriKesi(iInsertIdx)
                .Initialize()
                .NYK_DATA_NO = g_NykHd.DATA_NO
                .NYK_DEN_NO = g_NykHd.DEN_NO
                .NYK_DEN_YMD = g_NykHd.DEN_YMD
                .KESI_KIN = 0
                .KESI_KIN_Old = 0
            End With

            '' 消込データとして追加した位置の返送
            PO_InsertIdx = iInsertIdx
            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return RtnCode

    End Function

    '-------------------------------------------------------------------------------
    '   機能：　SQLを返送
    '   返値：標準ステータス
    '       
    '-------------------------------------------------------------------------------
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken, ByVal PI_UriDataNoCSV As String) As String
        ' Builds the sales-slip query: D11/D12 detail rows with customer, staff, order counter,
        ' tax class, slip category, and any allocation rows with their payment headers. Rows are
        ' limited to slips present in the derived table UD, which carries one status per slip, so
        ' the status filter keeps or drops whole slips, never single details.
        Dim strSQL As New System.Text.StringBuilder
        Dim strSql_BdKesiKbn As String = ""     ' 売上データの消込状況区分のSQL

        strSql_BdKesiKbn = MakeSql_HdKesiKbn(MakeSql_BdKesiKbn(PI_ReadJoken, PI_UriDataNoCSV))

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" '5' AS DEN_BNR_CD, ")
        strSQL.AppendLine(" '売上' AS DEN_BNR_NM, ")
        strSQL.AppendLine(" D11.DATA_NO, D11.DEN_YMD, D11.DEN_NO, D11.TOKSK_CD, ")
        strSQL.AppendLine(" D11.GENKAKE_FL, D11.TAX_PROC_FL, ")
        strSQL.AppendLine(" D11.JDATA_NO, D11.JYU_NO, D11.TAN_CD, D11.SIME_YMD, ")
        strSQL.AppendLine(" D11.KEIJO_FL, D11.DEN_FL, D11.TENSO_FL, D11.SEIQ_FL, D11.CNTER, ")
        strSQL.AppendLine(" ISNULL(M32.TOKSK_NM1, '') AS TOKSK_NM1, ")
        strSQL.AppendLine(" ISNULL(M32.TOKSK_NM2, '') AS TOKSK_NM2, ")
        strSQL.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
        strSQL.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        ' -1 marks slips without a linked order header.
        strSQL.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")
        strSQL.AppendLine(" D12.MEI_SEQ, D12.LINE_NO, D12.DENKU_CD, D12.HIN_CD, D12.HIN_NM1, D12.KIKAKU, ")
        strSQL.AppendLine(" D12.SUR, D12.TANI_NM, D12.TANKA, D12.KIN, D12.ZEIOFF, D12.ZEI, D12.IKKATUZEI, ")
        strSQL.AppendLine(" M01.KAZEI_RM, D12.ZEIRIT, ")
        strSQL.AppendLine(" C06.DENKU_RM, C06.ZEIDEN_FL, ")
        ' ISNULL turns a missing allocation row into NYK_DATA_NO 0, which Read_UriKesiData treats
        ' as nothing to add.
        strSQL.AppendLine(" ISNULL(D16.NYUKN_DATA_NO, 0) AS NYK_DATA_NO, ")
        strSQL.AppendLine(" ISNULL(D16.KESI_KIN, 0) AS KESI_KIN, ")
        strSQL.AppendLine(" ISNULL(D71.DEN_NO, 0) AS NYK_DEN_NO, ")
        strSQL.AppendLine(" ISNULL(D71.DEN_YMD, '') AS NYK_DEN_YMD ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(strSql_BdKesiKbn)
        strSQL.AppendLine(" ) AS UD ")
        strSQL.AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
        strSQL.AppendLine("  (UD.KAISYA_CD = D11.KAISYA_CD AND ")
        strSQL.AppendLine("   UD.DATA_NO = D11.DATA_NO) ")
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("  (D11.KAISYA_CD = M32.KAISYA_CD AND ")
        strSQL.AppendLine("   D11.TOKSK_CD = M32.TOKSK_CD) ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSQL.AppendLine("  (D11.KAISYA_CD = M29.KAISYA_CD AND ")
        strSQL.AppendLine("   D11.TAN_CD = M29.TAN_CD) ")
        strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
        strSQL.AppendLine("  (D11.KAISYA_CD = D06.KAISYA_CD AND ")
        strSQL.AppendLine("   D11.JDATA_NO = D06.JDATA_NO) ")
        strSQL.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
        strSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
        strSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        strSQL.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
        strSQL.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")
        strSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        strSQL.AppendLine("  (D12.KAISYA_CD = D16.KAISYA_CD AND ")
        strSQL.AppendLine("   D12.DATA_NO = D16.DATA_NO AND ")
        strSQL.AppendLine("   D12.MEI_SEQ = D16.MEI_SEQ) ")
        strSQL.AppendLine(" LEFT JOIN D71_NYUKN_HD AS D71 ON ")
        strSQL.AppendLine("  (D16.KAISYA_CD = D71.KAISYA_CD AND ")
        strSQL.AppendLine("   D16.NYUKN_DATA_NO = D71.DATA_NO) ")
        ' The tax class is matched on the tax code alone, with a company condition on D12, so
        ' KAZEI_RM is NULL when no tax class matches. Read_UriKesiData refuses to load such rows.
        strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON")
        strSQL.AppendLine("  (D12.KAZEI_CD = M01.KAZEI AND ")
        strSQL.AppendLine("   D12.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "')  ")
        strSQL.AppendLine("WHERE ")

        ' With a non-empty list of allocated slips, the condition becomes ( filter ) OR ( DATA_NO
        ' IN list ). With an empty list there is neither the parenthesis nor the IN clause.
        If PI_UriDataNoCSV <> "" Then
            strSQL.AppendLine(" ( ")
        End If

        strSQL.AppendLine(" C06.GENKAKE_FL = 1 AND ")

        ' Each combination of the three flags becomes one condition on UD.KESI_KBN. Example: Mi
        ' and Itibu without All give KESI_KBN <> 2, and All alone gives KESI_KBN = 2. All three
        ' flags, or none, give IS NOT NULL, which keeps every slip.
        If PI_ReadJoken.KesiKbn_Mi Then
            If PI_ReadJoken.KesiKbn_Itibu Then
                If PI_ReadJoken.KesiKbn_All Then
                    strSQL.AppendLine(" UD.KESI_KBN IS NOT NULL ")
                Else
                    strSQL.AppendLine(" UD.KESI_KBN <> " & genmKesiKbn.All & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All Then
                    strSQL.AppendLine(" UD.KESI_KBN <> " & genmKesiKbn.Itibu & " ")
                Else
                    strSQL.AppendLine(" UD.KESI_KBN = " & genmKesiKbn.Mi & " ")
                End If
            End If
        Else
            If PI_ReadJoken.KesiKbn_Itibu Then
                If PI_ReadJoken.KesiKbn_All Then
                    strSQL.AppendLine(" UD.KESI_KBN <> " & genmKesiKbn.Mi & " ")
                Else
                    strSQL.AppendLine(" UD.KESI_KBN = " & genmKesiKbn.Itibu & " ")
                End If
            Else
                If PI_ReadJoken.KesiKbn_All Then
                    strSQL.AppendLine(" UD.KESI_KBN = " & genmKesiKbn.All & " ")
                Else
                    strSQL.AppendLine(" UD.KESI_KBN IS NOT NULL ")
                End If
            End If
        End If

        If PI_UriDataNoCSV <> "" Then
            strSQL.AppendLine(" ) OR ( ")
            strSQL.AppendLine(" C06.GENKAKE_FL = 1 AND ")

            strSQL.AppendLine(" UD.DATA_NO IN ")
            strSQL.AppendLine(" ( ")
            strSQL.AppendLine(PI_UriDataNoCSV)
            strSQL.AppendLine(" ) ")

            strSQL.AppendLine(" ) ")
        End If

        ' Read_UriKesiData's grouping and the date-order insertion in
        ' Insert_KonKesiData_to_UriKesiArray depend on this order. Slips sort by closing date,
        ' slip date and DATA_NO; details by line and sequence; allocations by payment date and
        ' payment number.
        strSQL.AppendLine("ORDER BY ")
        strSQL.AppendLine(" D11.SIME_YMD, D11.DEN_YMD, D11.DATA_NO, ")
        strSQL.AppendLine(" D12.LINE_NO, D12.MEI_SEQ, ")
        strSQL.AppendLine(" D71.DEN_YMD, D16.NYUKN_DATA_NO ")

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' Builds the contract query from D45 with the same column names and order as MakeSqlRead, so
    ''' one loop reads both kinds of row. A contract is a single detail: MEI_SEQ and LINE_NO are 0,
    ''' ZEI is filled from IKKATUZEI, and the sales-only columns get constants. Status comes from
    ''' D16_Sum, the allocated total per contract, compared with ZEIOFF + IKKATUZEI.
    ''' </summary>
    Private Function MakeSqlRead_Kyk(ByVal PI_ReadJoken As gtypReadJoken, ByVal PI_KykDataNoCSV As String) As String
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" 'H' AS DEN_BNR_CD, ")
        strSQL.AppendLine(" '契約' AS DEN_BNR_NM, ")
        strSQL.AppendLine(" D45.DATA_NO, D45.KYK_YMD AS DEN_YMD, D45.KYK_NO AS DEN_NO, D45.TOKSK_CD, ")
        strSQL.AppendLine(" 3 AS GENKAKE_FL, D45.TAX_PROC_FL, ")
        strSQL.AppendLine(" 0 AS JDATA_NO, '' AS JYU_NO, D45.TAN_CD, D45.SIME_YMD, ")
        strSQL.AppendLine(" 1 AS KEIJO_FL, D45.DEN_FL, 0 AS TENSO_FL, 0 AS SEIQ_FL, D45.CNTER, ")
        strSQL.AppendLine(" D45.TOKSK_NM1, ")
        strSQL.AppendLine(" D45.TOKSK_NM2, ")
        strSQL.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
        strSQL.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        strSQL.AppendLine(" -1 AS CNTER_Jyu, ")
        strSQL.AppendLine(" 0 AS MEI_SEQ, 0 AS LINE_NO, D45.DENKU_CD, D45.HIN_CD, D45.HIN_NM1, D45.KIKAKU, ")
        strSQL.AppendLine(" D45.SUR, D45.TANI_NM, D45.TANKA, D45.KIN, D45.ZEIOFF, D45.IKKATUZEI AS ZEI, D45.IKKATUZEI, ")
        strSQL.AppendLine(" M01.KAZEI_RM, D45.ZEIRIT, ")
        strSQL.AppendLine(" C06.DENKU_RM, C06.ZEIDEN_FL, ")
        strSQL.AppendLine(" ISNULL(D16.NYUKN_DATA_NO, 0) AS NYK_DATA_NO, ")
        strSQL.AppendLine(" ISNULL(D16.KESI_KIN, 0) AS KESI_KIN, ")
        strSQL.AppendLine(" ISNULL(D71.DEN_NO, 0) AS NYK_DEN_NO, ")
        strSQL.AppendLine(" ISNULL(D71.DEN_YMD, '') AS NYK_DEN_YMD ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D45_KYK_HD AS D45  ")
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("   M32.TOKSK_CD = D45.TOKSK_CD AND ")
        strSQL.AppendLine("   M32.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSQL.AppendLine("   M29.TAN_CD = D45.TAN_CD AND ")
        strSQL.AppendLine("   M29.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
        strSQL.AppendLine("   C06.DENKU_CD = D45.DENKU_CD AND ")
        strSQL.AppendLine("   C06.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        ' Allocations are matched by DEN_BNR_CD 'H' and DATA_NO without MEI_SEQ, so every
        ' allocation of a contract attaches to its one detail.
        strSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        strSQL.AppendLine("   D16.DEN_BNR_CD = 'H' AND ")
        strSQL.AppendLine("   D16.DATA_NO = D45.DATA_NO AND ")
        strSQL.AppendLine("   D16.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine(" LEFT JOIN D71_NYUKN_HD AS D71 ON ")
        strSQL.AppendLine("   D71.DATA_NO = D16.NYUKN_DATA_NO AND ")
        strSQL.AppendLine("   D71.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON")
        strSQL.AppendLine("   M01.KAZEI = D45.KAZEI_CD ")

        '' 消込参照表の作成　契約データ毎の消込済み額を集計したもの
        If Not (PI_ReadJoken.KesiKbn_Mi And PI_ReadJoken.KesiKbn_Itibu And PI_ReadJoken.KesiKbn_All) Then
            strSQL.AppendLine("LEFT JOIN (")
            strSQL.AppendLine("  SELECT DATA_NO, SUM(KESI_KIN ) AS KESI_KIN  ")
            strSQL.AppendLine("  FROM D16_URI_KESI ")
            strSQL.AppendLine("  WHERE ")
            strSQL.AppendLine("   DEN_BNR_CD = 'H' AND ")
            strSQL.AppendLine("   KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "'  ")
            strSQL.AppendLine("  GROUP BY DATA_NO  ")
            strSQL.AppendLine("  ) AS D16_Sum ON ")
            strSQL.AppendLine("  D16_Sum.DATA_NO=D45.DATA_NO ")
        End If

        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" ( ")
        ' A contract needs KYK_URI_TYPE_FL = 1, a non-zero amount and a contract date.
        ' MakeSql_BdKesiKbn leaves out D11 slips that have a non-zero KYK_DATA_NO and this same
        ' flag value.
        strSQL.AppendLine(" D45.KYK_URI_TYPE_FL = 1  AND ")
        strSQL.AppendLine(" D45.KIN <> 0  AND ")
        strSQL.AppendLine(" D45.KYK_YMD <> ''  AND ")
        strSQL.AppendLine(" D45.SEQSK_CD = '" & EscSql(g_NykHd.SEQSK_CD.Trim) & "' AND ")
        If PI_ReadJoken.UriYmd_Fr.Trim <> "" Then
            strSQL.AppendLine(" D45.KYK_YMD >= '" & EscSql(PI_ReadJoken.UriYmd_Fr.Trim) & "' AND ")
        End If
        If PI_ReadJoken.UriYmd_To.Trim <> "" Then
            strSQL.AppendLine(" D45.KYK_YMD <= '" & EscSql(PI_ReadJoken.UriYmd_To.Trim) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_Fr.Trim <> "" Then
            strSQL.AppendLine(" D45.SIME_YMD >= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_Fr.Trim)) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_To.Trim <> "" Then
            strSQL.AppendLine(" D45.SIME_YMD <= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_To.Trim)) & "' AND ")
        End If
        ' SeznYmd is applied without condition, unlike the optional bounds above.
        strSQL.AppendLine(" D45.SIME_YMD > '" & EscSql(PI_ReadJoken.SeznYmd) & "' AND ")

        '' 消込状態パターンの設定
        If PI_ReadJoken.KesiKbn_Mi Then
            If PI_ReadJoken.KesiKbn_Itibu Then
                If Not (PI_ReadJoken.KesiKbn_All) Then
                    '' 未消込か、一部消込済の場合、
                    '' 消込額は税のオフ額と一括額の合計と一致しない
                    strSQL.AppendLine(" ISNULL(D16_Sum.KESI_KIN, 0) <> (D45.ZEIOFF + D45.IKKATUZEI) AND ")

                End If
            Else
                If PI_ReadJoken.KesiKbn_All Then

                    '' 未消込 もしくは 全額消込
                    strSQL.AppendLine(" (ISNULL(D16_Sum.KESI_KIN, 0) = 0 OR ")
                    strSQL.AppendLine("  ISNULL(D16_Sum.KESI_KIN, 0) = (D45.ZEIOFF + D45.IKKATUZEI)) AND ")

                Else
                    '' 未消込
                    strSQL.AppendLine(" ISNULL(D16_Sum.KESI_KIN, 0) = 0 AND ")

                End If
            End If
        Else
            '' １部
            If PI_ReadJoken.KesiKbn_Itibu Then

                If PI_ReadJoken.KesiKbn_All Then

                    strSQL.AppendLine(" (")
                    strSQL.AppendLine("  (ISNULL(D16_Sum.KESI_KIN　　, 0) <> 0 AND ")
                    strSQL.AppendLine("   ISNULL(D16_Sum.KESI_KIN, 0) <> (D45.ZEIOFF + D45.IKKATUZEI)) OR ")
                    strSQL.AppendLine("  ISNULL(D16_Sum.KESI_KIN, 0) = (D45.ZEIOFF + D45.IKKATUZEI) ")
                    strSQL.AppendLine(" ) AND ")

                Else
                    strSQL.AppendLine("  (ISNULL(D16_Sum.KESI_KIN, 0) <> 0 AND ")
                    strSQL.AppendLine("   ISNULL(D16_Sum.KESI_KIN, 0) <> (D45.ZEIOFF + D45.IKKATUZEI)) AND ")

                End If
            Else
                '' 全額
                If PI_ReadJoken.KesiKbn_All Then
                    strSQL.AppendLine(" ISNULL(D16_Sum.KESI_KIN, 0) = (D45.ZEIOFF + D45.IKKATUZEI) AND ")

                End If
            End If
        End If

        strSQL.AppendLine("  D45.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "'  ")

        ' Contracts already allocated from this payment are OR-ed in past every filter above. The
        ' parenthesis opened after WHERE is closed in either case.
        If PI_KykDataNoCSV.Trim <> "" Then
            strSQL.AppendLine(" ) OR ( ")
            strSQL.AppendLine(" D45.DATA_NO IN ( " & PI_KykDataNoCSV & ")  AND ")
            strSQL.AppendLine("  D45.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "'  ")
        End If


        strSQL.AppendLine(" ) ")
        strSQL.AppendLine("ORDER BY ")
        strSQL.AppendLine(" D45.SIME_YMD, D45.KYK_YMD, D45.DATA_NO, ")
        strSQL.AppendLine(" D71.DEN_YMD, D16.NYUKN_DATA_NO ")

        Return strSQL.ToString
    End Function


    '-------------------------------------------------------------------
    '   メモ：　掛処理サイクルの遷移中、対象伝票明細は締残をまたぐことはないので、
    '           掛処理区分変更時と、消込処理の対象データを抽出する際とに必要ない処理.
    '-------------------------------------------------------------------
    Private Function MakeSql_BdKesiKbn(ByVal PI_ReadJoken As gtypReadJoken, _
                                       ByVal PI_Sql_UriDataNoCollection As String) As String
        ' Builds the innermost query: one row per sales detail, with MEI_KESI_KBN taken from the
        ' sum of its allocations, compared with IKKATUZEI when ZEIDEN_FL is 1 and with KIN
        ' otherwise. Example: KIN 8,000 with allocations of 8,000 gives 2, none gives 0, and 5,000
        ' gives 1. Only slips of this billing party with D11.GENKAKE_FL, C06.GENKAKE_FL and
        ' KEIJO_FL equal to 1, inside the date bounds and closing after SeznYmd, are included.
        Dim strSQL As New System.Text.StringBuilder
        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")

        strSQL.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ, ")
        '' 消込が存在しない明細は、消込額が 0 となる
        strSQL.AppendLine(" (CASE C06.ZEIDEN_FL ")
        strSQL.AppendLine("   WHEN 1 THEN ")
        strSQL.AppendLine("    CASE ")
        '' 消込額が一括額に合致：全額消込
        strSQL.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = D12.IKKATUZEI THEN " & genmKesiKbn.All & " ")
        '' 消込額がゼロ:未消込
        strSQL.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        strSQL.AppendLine("     ELSE " & genmKesiKbn.Itibu & " ")
        strSQL.AppendLine("    END ")
        strSQL.AppendLine("   ELSE ")
        '' 消込額が明細額に合致：全額消込
        strSQL.AppendLine("    CASE ")
        strSQL.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = D12.KIN THEN " & genmKesiKbn.All & " ")
        strSQL.AppendLine("     WHEN ISNULL(SUM(D16.KESI_KIN), 0) = 0 THEN " & genmKesiKbn.Mi & " ")
        strSQL.AppendLine("     ELSE " & genmKesiKbn.Itibu & " ")
        strSQL.AppendLine("    END ")
        strSQL.AppendLine("  END) AS MEI_KESI_KBN ")

        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS D11 ")
        strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
        strSQL.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
        strSQL.AppendLine("   D12.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
        strSQL.AppendLine("   C06.DENKU_CD = D12.DENKU_CD AND ")
        strSQL.AppendLine("   C06.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine(" LEFT JOIN D16_URI_KESI AS D16 ON ")
        strSQL.AppendLine("   D16.DATA_NO = D12.DATA_NO AND ")
        strSQL.AppendLine("   D16.MEI_SEQ = D12.MEI_SEQ AND ")
        strSQL.AppendLine("   D16.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        strSQL.AppendLine("WHERE ")

        If PI_Sql_UriDataNoCollection <> "" Then
            strSQL.AppendLine(" ( ")
        End If

        strSQL.AppendLine(" D11.SEQSK_CD = '" & EscSql(g_NykHd.SEQSK_CD.Trim) & "' AND ")
        strSQL.AppendLine(" D11.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" D11.GENKAKE_FL = 1 AND ")
        strSQL.AppendLine(" C06.GENKAKE_FL = 1 AND ")

        If PI_ReadJoken.UriYmd_Fr.Trim <> "" Then
            strSQL.AppendLine(" D11.DEN_YMD >= '" & EscSql(PI_ReadJoken.UriYmd_Fr.Trim) & "' AND ")
        End If
        If PI_ReadJoken.UriYmd_To.Trim <> "" Then
            strSQL.AppendLine(" D11.DEN_YMD <= '" & EscSql(PI_ReadJoken.UriYmd_To.Trim) & "' AND ")
        End If

        If PI_ReadJoken.SimeYmd_Fr.Trim <> "" Then
            strSQL.AppendLine(" D11.SIME_YMD >= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_Fr.Trim)) & "' AND ")
        End If
        If PI_ReadJoken.SimeYmd_To.Trim <> "" Then
            strSQL.AppendLine(" D11.SIME_YMD <= '" & EscSql(Com06.Com06_DDto99(PI_ReadJoken.SimeYmd_To.Trim)) & "' AND ")
        End If

        strSQL.AppendLine(" D11.SIME_YMD > '" & EscSql(PI_ReadJoken.SeznYmd) & "' AND ")

        ' 向け元の売上データは抽出対象に含めない
        strSQL.AppendLine(" NOT (D11.KYK_DATA_NO <> 0 AND  D11.KYK_URI_TYPE_FL = 1 ) AND ")

        strSQL.AppendLine(" D11.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
        ' Slips already allocated from this payment are OR-ed in with only the company and
        ' C06.GENKAKE_FL conditions, so they still get a status when they fall outside the date or
        ' billing-party filter.
        If PI_Sql_UriDataNoCollection <> "" Then
            strSQL.AppendLine(" ) OR ( ")
            strSQL.AppendLine(" D11.DATA_NO IN ")
            strSQL.AppendLine(" ( ")
            strSQL.AppendLine(PI_Sql_UriDataNoCollection)
            strSQL.AppendLine(" ) AND ")
            strSQL.AppendLine(" C06.GENKAKE_FL = 1 AND ")
            strSQL.AppendLine(" D11.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")
            strSQL.AppendLine(" ) ")
        End If

        ' KIN, IKKATUZEI and ZEIDEN_FL are grouped on so that the CASE can compare them with the
        ' summed allocations. Each has one value per detail, so the grouping still yields one row
        ' per detail.
        strSQL.AppendLine("GROUP BY ")
        strSQL.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D12.MEI_SEQ, ")
        strSQL.AppendLine(" D12.KIN, D12.IKKATUZEI, C06.ZEIDEN_FL ")

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' Wraps the detail query and folds it into one status per slip. A sum of detail statuses equal
    ''' to 2 × the detail count means every detail is All; a sum of 0 means every detail is Mi;
    ''' anything else is Itibu. Example: four details with statuses 2, 2, 2 and 0 add up to 6, not
    ''' 8, so the slip is Itibu.
    ''' </summary>
    Private Function MakeSql_HdKesiKbn(ByVal PI_Sql_BdKesiKbn As String) As String
        Dim strSQL As New System.Text.StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" UD.KAISYA_CD, UD.DATA_NO, ")
        strSQL.AppendLine(" (CASE SUM(UD.MEI_KESI_KBN) ")
        strSQL.AppendLine("   WHEN COUNT(UD.MEI_SEQ) * " & genmKesiKbn.All & " THEN " & genmKesiKbn.All & " ")
        strSQL.AppendLine("   WHEN 0 THEN " & genmKesiKbn.Mi & " ")
        strSQL.AppendLine("   ELSE " & genmKesiKbn.Itibu & " ")
        strSQL.AppendLine("  END) AS KESI_KBN ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(PI_Sql_BdKesiKbn)
        strSQL.AppendLine(" ) AS UD ")
        strSQL.AppendLine("GROUP BY ")
        strSQL.AppendLine(" UD.KAISYA_CD, UD.DATA_NO ")

        Return strSQL.ToString
    End Function

    '-------------------------------------------------------------------------------
    '   機能：　消込済みの売上データNo、契約データNoのカンマ区切り列を取得
    '
    '   返値：    15=データなし、他標準ステータス
    '        -255=例外発生
    '-------------------------------------------------------------------------------
    Private Function Get_UsedDataNoCollection(ByVal PI_NykDataNo As Integer, _
                                              ByRef PO_UriDataNoCSV As String, _
                                              ByRef PO_KykDataNoCSV As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Collects the distinct slips and contracts that already hold allocations from the given
        ' payment, as comma-separated DATA_NO lists split by DEN_BNR_CD. 'H' goes to the contract
        ' list and any other code to the sales list. Example: rows (101, '5'), (102, '5') and (7,
        ' 'H') give '101,102' and '7'. The SQL builders place these lists inside IN ( ... )
        ' clauses.
        Const FNAME As String = "Get_UsedDataNoCollection"
        Dim RtnCode As Integer = -255
        Dim strSQL As New System.Text.StringBuilder
        Dim RET As Com01Def.Com01Err

        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            PO_UriDataNoCSV = ""
            PO_KykDataNoCSV = ""

            ' 入金データNoに当てはまる消込データを消込テーブルから取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" DISTINCT D16.DATA_NO,  D16.DEN_BNR_CD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D16_URI_KESI AS D16 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D16.NYUKN_DATA_NO = " & PI_NykDataNo & " AND ")
            strSQL.AppendLine(" D16.KAISYA_CD = '" & EscSql(FK01.gstrKaiCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    RtnCode = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "消込済みデータNoの取得に失敗しました。"
                    Exit Try
            End Select

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If CStr(ds.Tables(0).Rows(i)("DEN_BNR_CD")).Trim = "H" Then
                    ' A comma goes in only before the second and later numbers, so a list never
                    ' starts with one.
                    PO_KykDataNoCSV &= If(PO_KykDataNoCSV.Trim <> "", ",", "") & CStr(ds.Tables(0).Rows(i)("DATA_NO"))
                Else
                    PO_UriDataNoCSV &= If(PO_UriDataNoCSV.Trim <> "", ",", "") & CStr(ds.Tables(0).Rows(i)("DATA_NO"))
                End If
            Next i

            RtnCode = 0
        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Copies a slip field by field and rebuilds its details through CopyBdStruct. Assigning the
    ''' structure directly would copy only the array references, leaving both copies sharing the
    ''' same UriBd and UriKesi elements; this copy gives the target arrays of its own. Slot 0 of the
    ''' new detail array is left at the language default and is not copied.
    ''' </summary>
    Public Function CopyHdStruct(ByRef PI_HdStruct1 As gtypUriHd, _
                                 ByRef PO_HdStruct2 As gtypUriHd, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255
        Const FNAME As String = "CopyHdStruct"

        Try
            PO_ErrMsg = ""

            ' Initialize runs first, but the detail array it creates is replaced by the ReDim
            ' below, which sizes it to the source.
            PO_HdStruct2.Initialize()

            With PI_HdStruct1
                PO_HdStruct2.DEN_BNR_CD = .DEN_BNR_CD
                PO_HdStruct2.DEN_BNR_NM = .DEN_BNR_NM
                PO_HdStruct2.DATA_NO = .DATA_NO
                PO_HdStruct2.DEN_YMD = .DEN_YMD
                PO_HdStruct2.DEN_NO = .DEN_NO
                PO_HdStruct2.TOKSK_CD = .TOKSK_CD
                PO_HdStruct2.TOKSK_NM1 = .TOKSK_NM1
                PO_HdStruct2.TOKSK_NM2 = .TOKSK_NM2
                PO_HdStruct2.TOKSK_RM = .TOKSK_RM
                PO_HdStruct2.GENKAKE_FL = .GENKAKE_FL
                PO_HdStruct2.TAX_PROC_FL = .TAX_PROC_FL
                PO_HdStruct2.JDATA_NO = .JDATA_NO
                PO_HdStruct2.JYU_NO = .JYU_NO
                PO_HdStruct2.TAN_CD = .TAN_CD
                PO_HdStruct2.TAN_RM = .TAN_RM
                PO_HdStruct2.SIME_YMD = .SIME_YMD
                PO_HdStruct2.KEIJO_FL = .KEIJO_FL
                PO_HdStruct2.DEN_FL = .DEN_FL
                PO_HdStruct2.TENSO_FL = .TENSO_FL
                PO_HdStruct2.SEIQ_FL = .SEIQ_FL
                PO_HdStruct2.CNTER = .CNTER
                PO_HdStruct2.CNTER_Jyu = .CNTER_Jyu
                PO_HdStruct2.DenKin = .DenKin
                PO_HdStruct2.KonKesiKin = .KonKesiKin
                PO_HdStruct2.OtherKesiKin = .OtherKesiKin
                PO_HdStruct2.KesiRui = .KesiRui
                PO_HdStruct2.KesiKbn = .KesiKbn
                PO_HdStruct2.HenkoFlg = .HenkoFlg
                ReDim PO_HdStruct2.UriBd(.UriBd.Length - 1)
                For i As Integer = 1 To .UriBd.Length - 1
                    ' A failed detail copy ends the loop and returns -255 with CopyBdStruct's
                    ' message. Details copied before it remain in the target.
                    If CopyBdStruct(.UriBd(i), PO_HdStruct2.UriBd(i), PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                Next i
            End With
            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Copies one detail, and its allocations element by element, into a new UriKesi array of the
    ''' same length. NykHitIdx_in_UriKesi is copied too, so in the copy it still points at the
    ''' current payment's entry.
    ''' </summary>
    Public Function CopyBdStruct(ByRef PI_BdStruct1 As gtypUriBd, _
                                 ByRef PO_BdStruct2 As gtypUriBd, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer = -255
        Const FNAME As String = "CopyBdStruct"

        Try
            PO_ErrMsg = ""

            PO_BdStruct2.Initialize()

            With PI_BdStruct1

                PO_BdStruct2.MEI_SEQ = .MEI_SEQ
                PO_BdStruct2.LINE_NO = .LINE_NO
                PO_BdStruct2.DENKU_CD = .DENKU_CD
                PO_BdStruct2.DENKU_RM = .DENKU_RM
                PO_BdStruct2.ZEIDEN_FL = .ZEIDEN_FL
                PO_BdStruct2.KAZEI_RM = .KAZEI_RM
                PO_BdStruct2.ZEIRIT = .ZEIRIT
                PO_BdStruct2.HIN_CD = .HIN_CD
                PO_BdStruct2.HIN_NM1 = .HIN_NM1
                PO_BdStruct2.KIKAKU = .KIKAKU
                PO_BdStruct2.SUR = .SUR
                PO_BdStruct2.TANI_NM = .TANI_NM
                PO_BdStruct2.TANKA = .TANKA
                PO_BdStruct2.KIN = .KIN
                PO_BdStruct2.ZEIOFF = .ZEIOFF
                PO_BdStruct2.ZEI = .ZEI
                PO_BdStruct2.IKKATUZEI = .IKKATUZEI
                PO_BdStruct2.MeiKin = .MeiKin
                PO_BdStruct2.KonKesiKin = .KonKesiKin
                PO_BdStruct2.OtherKesiKin = .OtherKesiKin
                PO_BdStruct2.KesiRui = .KesiRui
                PO_BdStruct2.KesiKbn = .KesiKbn
                PO_BdStruct2.HenkoFlg = .HenkoFlg
                PO_BdStruct2.NykHitIdx_in_UriKesi = .NykHitIdx_in_UriKesi

                ' Sized to the source's Length - 1, which gives the same index range 0 to Length -
                ' 1. Slot 0 is not copied.
                ReDim PO_BdStruct2.UriKesi(.UriKesi.Length - 1)
                For i As Integer = 1 To .UriKesi.Length - 1
                    With PO_BdStruct2.UriKesi(i)
                        .Initialize()
                        .NYK_DATA_NO = PI_BdStruct1.UriKesi(i).NYK_DATA_NO
                        .NYK_DEN_NO = PI_BdStruct1.UriKesi(i).NYK_DEN_NO
                        .NYK_DEN_YMD = PI_BdStruct1.UriKesi(i).NYK_DEN_YMD
                        .KESI_KIN = PI_BdStruct1.UriKesi(i).KESI_KIN
                        .KESI_KIN_Old = PI_BdStruct1.UriKesi(i).KESI_KIN_Old
                    End With
                Next
            End With
            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return RtnCode
    End Function

    ''' <summary>
    ''' Saves the current payment's allocations in one transaction. Only slips and details with
    ''' HenkoFlg set are written. For each one, the entry at NykHitIdx_in_UriKesi supplies the
    ''' payment number and KonKesiKin supplies the amount. Returns 0 after commit, -200 when the
    ''' payment header lock fails, -210 when a slip or detail has been deleted, and -255 otherwise.
    ''' </summary>
    Public Function UpdateDbFromArray(ByRef PI_UriHd() As gtypUriHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        Const FNAME As String = "UpdateDbFromArray"
        Dim RtnCode As Integer = -255

        Dim iRtn As Integer
        Dim bInTrn As Boolean = False

        Try
            PO_ErrMsg = ""

            If FK01.gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so Finally never rolls back a transaction that
            ' was not opened. Cleared after Commit, so a committed save is not rolled back. Every
            ' other exit after this point rolls back.
            bInTrn = True

            With g_NykHd
                ' The payment header is locked before any slip is locked or any D16 row is
                ' written. A LockErr result maps to -200.
                iRtn = m_clsNyk.Lock_D71_NYUKN_HD(FK01.gstrKaiCd, .DATA_NO, PO_ErrMsg, -1)
                Select Case iRtn
                    Case Com01Def.Com01Err.LockErr
                        '--------------------------------
                        'ロック失敗の場合
                        '--------------------------------
                        RtnCode = -200
                        Exit Try
                    ' Inv (no payment header row) ends the save with -255.
                    Case Com01Def.Com01Err.Inv
                        '-----------------------------
                        'データが取得できない場合
                        '  すでに削除されている。
                        '-----------------------------
                        PO_ErrMsg = "対象の入金データは他端末もしくは自端末により削除されています。"
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                    ' Any other result leaves RtnCode at -255, with whatever message the lock call
                    ' set.
                    Case Else
                        Exit Try
                End Select
            End With

            Dim intIdx_Uri As Integer
            Dim intIdx_Kesi As Integer

            ' The outer loop runs over slips from index 1. A slip whose HenkoFlg is False is
            ' skipped completely, even if one of its details is flagged.
            For intIdx_Uri = 1 To PI_UriHd.Length - 1
                With PI_UriHd(intIdx_Uri)
                    '--自画面から表示している伝票であり、編集されている場合
                    If .HenkoFlg = True Then
                        '--売上明細ループ
                        For intIdx_Kesi = 1 To .UriBd.Length - 1
                            With .UriBd(intIdx_Kesi)
                                If .HenkoFlg = True Then
                                    ' A KonKesiKin of 0 deletes this payment's D16 row for the
                                    ' detail instead of storing a zero amount, and no slip lock is
                                    ' taken on this path. The row is identified by company,
                                    ' DEN_BNR_CD, slip DATA_NO, MEI_SEQ and payment number.
                                    If .KonKesiKin = 0 Then '消込取消orゼロ消し
                                        iRtn = m_clsNyk.Delete_D16_URI_KESI(FK01.gstrKaiCd, PI_UriHd(intIdx_Uri).DEN_BNR_CD, PI_UriHd(intIdx_Uri).DATA_NO, _
                                                                            .MEI_SEQ, .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, PO_ErrMsg)
                                        If iRtn <> 0 Then
                                            Exit Try
                                        End If
                                    Else
                                        '----売上データロック
                                        If PI_UriHd(intIdx_Uri).DEN_BNR_NM = "契約" Then
                                            iRtn = Lock_D45_KYK_HD(FK01.gstrKaiCd, PI_UriHd(intIdx_Uri).DATA_NO, PO_ErrMsg)
                                        Else
                                            iRtn = Lock_D11_URI_HD_with_BD(FK01.gstrKaiCd, PI_UriHd(intIdx_Uri).DATA_NO, .MEI_SEQ, PO_ErrMsg)
                                        End If
                                        Select Case iRtn
                                            Case -180, -170
                                                '売上データの他端末削除と遭遇
                                                RtnCode = -210
                                                Exit Try
                                            Case Com01Def.Com01Err.Ok
                                            Case Else
                                                Exit Try
                                        End Select

                                        'insert or update
                                        iRtn = m_clsNyk.Update_D16_URI_KESI( _
                                                                FK01.gstrKaiCd, _
                                                                PI_UriHd(intIdx_Uri).DEN_BNR_CD, _
                                                                PI_UriHd(intIdx_Uri).DATA_NO, _
                                                                .MEI_SEQ, _
                                                                .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                                .KonKesiKin, _
                                                                PI_MntYmd, _
                                                                PO_ErrMsg)
                                        ' Update is tried first. A LockErr result from it leads to
                                        ' inserting a new D16 row instead, and any other non-zero
                                        ' result ends the save.
                                        Select Case iRtn
                                            Case Com01Def.Com01Err.LockErr
                                                iRtn = m_clsNyk.Insert_D16_URI_KESI( _
                                                                        FK01.gstrKaiCd, _
                                                                        PI_UriHd(intIdx_Uri).DEN_BNR_CD, _
                                                                        PI_UriHd(intIdx_Uri).DATA_NO, _
                                                                        .MEI_SEQ, _
                                                                        .UriKesi(.NykHitIdx_in_UriKesi).NYK_DATA_NO, _
                                                                        .KonKesiKin, _
                                                                        PI_MntYmd, _
                                                                        PO_ErrMsg)
                                                If iRtn <> 0 Then
                                                    Exit Try
                                                End If
                                            Case 0
                                            Case Else
                                                Exit Try
                                        End Select
                                    End If
                                End If

                            End With
                        Next
                    End If

                End With
            Next

            ' Reached only after every changed detail has been written without error.
            FK01.gcnnMain.Commit()
            bInTrn = False
            RtnCode = 0


        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If bInTrn = True Then
                FK01.gcnnMain.RollBack()
                bInTrn = False
            End If
        End Try

        Return RtnCode
    End Function

    '-------------------------------------------------------------------------------
    '   機能：　D11をロック
    '
    '   返値　標準ステータス
    '
    '-------------------------------------------------------------------------------
    Private Function Lock_D11_URI_HD_with_BD(ByVal PI_KaisyaCd As String, _
                                             ByVal PI_DataNo As Integer, _
                                             ByVal PI_MeiSeq As Integer, _
                                             ByRef PO_ErrMsg As String) As Integer
        ' Takes an update lock on the sales header with the UPDLOCK hint, held until the
        ' surrounding transaction ends. The same query checks through a LEFT JOIN that detail
        ' MEI_SEQ still exists. Returns 0, -180 when the header exists but the detail does not,
        ' -170 when the header is gone, and -255 on a lock conflict, other failure or exception.
        Const FNAME As String = "Lock_D11_URI_HD_with_BD"
        Dim RtnCode As Integer = -255
        Dim strSQL As New System.Text.StringBuilder

        Dim RET As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D11.DATA_NO, ")
            strSQL.AppendLine(" ISNULL(D12.MEI_SEQ, 0) AS MEI_SEQ ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS D11 WITH (UPDLOCK) ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            strSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO AND ")
            strSQL.AppendLine("   D12.MEI_SEQ = " & PI_MeiSeq & ") ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" D11.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                    ' The LEFT JOIN keeps the header row even when the detail is gone, and ISNULL
                    ' turns the missing MEI_SEQ into 0. That 0 is how a deleted detail is
                    ' detected.
                    If CInt(ds.Tables(0).Rows(0)("MEI_SEQ")) = 0 Then
                        '対象の売上伝票明細は削除されている。
                        RtnCode = -180
                        PO_ErrMsg = "対象の売上明細は他端末もしくは自端末により削除されています。" & vbCrLf & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"

                        Exit Try
                    End If

                Case Com01Def.Com01Err.Inv
                    RtnCode = -170
                    PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Try

            End Select
            RtnCode = 0


        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode

    End Function


    '-------------------------------------------------------------------------------
    '   機能：　D45(契約データ)のロック
    '
    '   返値：　標準ステータス・LockError
    '           
    '-------------------------------------------------------------------------------
    Private Function Lock_D45_KYK_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String) _
                                    As Integer
        ' Same pattern for a contract header, with no detail check. Returns 0 on success, -170
        ' when the contract no longer exists, and -255 with a message on a lock conflict or other
        ' failure.
        Const FNAME As String = "Lock_D45_KYK_HD"
        Dim RtnCode As Integer = -255
        Dim strSQL As New System.Text.StringBuilder

        Dim RET As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D45.DATA_NO ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D45_KYK_HD AS D45 WITH (UPDLOCK) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D45.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" D45.KAISYA_CD = '" & EscSql(PI_KaisyaCd) & "' ")

            ds = New DataSet
            RET = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            Select Case RET
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。"
                    PO_ErrMsg &= "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Inv
                    RtnCode = -170
                    PO_ErrMsg = "対象の契約データは他端末もしくは自端末により削除されています。"
                    PO_ErrMsg &= "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の契約データのロックに失敗しました。"
                    PO_ErrMsg &= "(契約データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            RtnCode = 0

        Catch ex As Exception
            With (New Diagnostics.StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode
    End Function

    '-------------------------------------------------------------------------------
    '   機能：　SQL文字列リテラル用に単一引用符をエスケープ
    '-------------------------------------------------------------------------------
    Private Function EscSql(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value can sit inside a '...' literal in the built SQL.
        ' Numeric values are concatenated without this step.
        Return Replace(PI_Value, "'", "''")
    End Function

End Module
End Namespace
