''' <summary>
''' 販売管理の共通定義: the return codes and the enums of the code values that the programs keep
''' in database columns (M32_TOKSK.TAX_PROC_FL, D11_URI_HD.KEIJO_FL, ...) and in the C15_UNYO
''' settings that FK01_GetUnyoInfoComm loads into the gunyXXX globals. Each value is the one the
''' code compares with the database; an enum holds only the members the programs use.
''' Where nothing in the code tells a value, the comment on the enum says it was set by order.
''' </summary>
Public Module FKDef
    ' =========================================================================
    '     共通定義モジュール
    '
    '       機能：戻り値・区分値の定義
    ' =========================================================================

    '-------------------------------------------------------------------------
    ' 戻り値 (the same numbers as Com01Def.Com01Err, as Integer)
    '-------------------------------------------------------------------------
    Public Const RTN_OK As Integer = 0           '正常終了
    Public Const RTN_INV As Integer = 15         '該当データなし
    Public Const RTN_TIMEOVER As Integer = -100  '他端末で更新済み（CNTER不一致）
    Public Const RTN_ERR As Integer = -255       'エラー

    '-------------------------------------------------------------------------
    ' 区分値
    '-------------------------------------------------------------------------

    ''' <summary>赤黒転記区分 (C15 AKAKUROTENKI_KBN: 0 しない / 1 する)</summary>
    Public Enum genmAkakuroTenkiKbn
        Ari = 1
    End Enum

    ''' <summary>承認フラグ (APPROVAL_FL: 4 is the final approval; 0 and 4 are the states that
    ''' block nothing)</summary>
    Public Enum genmApprovalFl
        Save = 0
        EndApprove = 4
    End Enum

    ''' <summary>チェック区分 (0:しない 1:警告 2:エラー)</summary>
    Public Enum genmCheck3Type
        Warning = 1
    End Enum

    ''' <summary>入金取込形式 (C15 FB_NYUKIN_FORMAT). Value set by order.</summary>
    Public Enum genmFBNyukinFormat
        NyusyuData = 0
    End Enum

    ''' <summary>入金取込の請求先検索区分 (C15 FB_NYUKIN_SEARCH_SEQSK). Value set by order.</summary>
    Public Enum genmFBNyukinSeqskSearchKbn
        IraininNm = 0
    End Enum

    ''' <summary>外国区分 (M32_TOKSK.GAIKOKU_FL: 0 国内 / 1 海外)</summary>
    Public Enum genmGaikokuFl
        Uti = 0
        Soto = 1
    End Enum

    ''' <summary>現掛区分 (GENKAKE_FL: 1:掛 2:現金 3:前受; 0 none)</summary>
    Public Enum genmGenKakeFl
        None = 0
        Kake = 1
        Cash = 2
        Mae = 3
    End Enum

    ''' <summary>原価法 (M52_HIN.GENKA_HOU: 0 標準原価 1 最終仕入 12 倉庫移動平均)</summary>
    Public Enum genmGenkaHou
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 12
    End Enum

    ''' <summary>回収配分方法 (M23_KAISYU.HAIBUN_HOU_FL). Values set by order.</summary>
    Public Enum genmHaibunHouFl
        Nasi = 0
        Over = 1
        Ritu = 2
    End Enum

    ''' <summary>品種分類 (HIN_SYU_BNR). The programs name no member (an enum needs one); Nasi is the
    ''' empty value.</summary>
    Public Enum genmHinSyuBnr
        Nasi = 0
    End Enum

    ''' <summary>発注状態 (D21_HTU_HD.HTU_STATE: 2 発注, as printed and scheduled). 見積 and 失注 set
    ''' by the order of 受注状態.</summary>
    Public Enum genmHtuState
        Sittyu = 0
        Mitumori = 1
        Hatyu = 2
    End Enum

    ''' <summary>入力担当者区分 (C15 INP_TAN_KBN: 0 得意先の営業担当 / 1 ログイン担当者)</summary>
    Public Enum genmInpTanKbn
        Master = 0
        Login = 1
    End Enum

    ''' <summary>受注状態 (D06_JYU_HD.JYU_STATE: 1 内示 2 見積 3 受注 0 失注)</summary>
    Public Enum genmJyuState
        Sittyu = 0
        Naiji = 1
        Mitumori = 2
        Jyutyu = 3
    End Enum

    ''' <summary>連動会計ソフト (C15 KAIKEI_SOFT). Values set by the order of the older menu's list
    ''' (弥生, 奉行, 奉行i, 大臣), 0 for none.</summary>
    Public Enum genmKaikeiSoft
        Nasi = 0
        Yayoi = 1
        Bugyo = 2
        Bugyo_i = 3
        Daijin = 4
    End Enum

    ''' <summary>回収種類 (KAISYU_SYU_FL). Value set by order.</summary>
    Public Enum genmKaisyuSyuFl
        Nasi = 0
    End Enum

    ''' <summary>掛率要否 (0:不要 1:必要)</summary>
    Public Enum genmKakerituYouhi
        Need = 1
    End Enum

    ''' <summary>計上フラグ (KEIJO_FL: 0 未計上 / 1 計上済)</summary>
    Public Enum genmKeijoFl
        Mi = 0
        Sumi = 1
    End Enum

    ''' <summary>金額端数処理区分 (KNG_HSU_FL: 0:切捨 1:切上 2:四捨五入)</summary>
    Public Enum genmKngHsuFl
        Down = 0
        Up = 1
        UpDown = 2
    End Enum

    ''' <summary>検索初期値 事業所 (C15 KNSK_INIT_JIGYOU). Values set by order, 0 for none.</summary>
    Public Enum genmKnskInitJigyou
        Nasi = 0
        LoginJigyou = 1
    End Enum

    ''' <summary>検索初期値 仕入直送先 (C15 KNSK_INIT_SIR_CHOKUSO)</summary>
    Public Enum genmKnskInitSirChokuso
        Nasi = 0
    End Enum

    ''' <summary>検索初期値 仕入品名 (C15 KNSK_INIT_SIR_HIN)</summary>
    Public Enum genmKnskInitSirHin
        Nasi = 0
    End Enum

    ''' <summary>検索初期値 売上品名 (C15 KNSK_INIT_URI_HIN). Values set by order, 0 for none.</summary>
    Public Enum genmKnskInitUriHin
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum

    ''' <summary>検索初期値 売上納品先 (C15 KNSK_INIT_URI_NOUNYU). Values set by order, 0 for none.</summary>
    Public Enum genmKnskInitUriNounyu
        Nasi = 0
        TanJigyou = 1
        Toksk = 2
    End Enum

    ''' <summary>構成フラグ (0:なし 1:構成 2:完成品 ...)</summary>
    Public Enum genmKouseiFl
        Nasi = 0
    End Enum

    ''' <summary>口座種別 (M24_KOZA.KOZA_SYU: 1 当座, any other value 普通)</summary>
    Public Enum genmKozaSyu
        Toza = 1
    End Enum

    ''' <summary>契約売上形態 (KYK_URI_TYPE_FL: 0 定期売上 / 1 前受請求)</summary>
    Public Enum genmKykUriTypeFl
        TeikiUri = 0
        MaeSieq = 1
    End Enum

    ''' <summary>許可区分 (C15 switches: 0 しない / 1 する)</summary>
    Public Enum genmKyokaKbn
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>ログ区分 (LOG_FL: 0 現在の伝票, 4 削除; 新規 and 修正 set by order)</summary>
    Public Enum genmLogKbn
        Init = 0
        Insert = 1
        Update = 2
        Delete = 4
    End Enum

    ''' <summary>未払金オプション (C15 MIHARAI_OPTION: 0 しない / 1 する)</summary>
    Public Enum genmMiharaiOption
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>モバイル出荷処理オプション (C15 MOBILE_SYUKKA_OPTION: 0 しない). The programs name no
    ''' member (an enum needs one).</summary>
    Public Enum genmMobileSyukkaOption
        Nasi = 0
    End Enum

    ''' <summary>入金取込フラグ (D71_NYUKN_HD.IMPORT_FL). Value set by order, 0 for keyed slips.</summary>
    Public Enum genmNyuImportFl
        fb_import = 1
    End Enum

    ''' <summary>入荷フラグ (NYUUKA_FL: 0 未入荷 / 1 入荷済)</summary>
    Public Enum genmNyuukaFl
        Mi = 0
    End Enum

    ''' <summary>履歴区分 (C15 RIREKI_KBN: 1 履歴を残す)</summary>
    Public Enum genmRirekiKbn
        Yes = 1
    End Enum

    ''' <summary>採番方法 (C03_SAIBANOYA.SAIBANHOU). Values set by order.</summary>
    Public Enum genmSaibanHou
        Nyuryoku = 0
        Tuki = 1
        Nen = 2
        EikyuRenban = 3
    End Enum

    ''' <summary>締切形式 (SIME_TYPE: 0:月締め 1:週締め 2:都度請求)</summary>
    Public Enum genmSimeType
        Tuki = 0
        Syu = 1
        Tudo = 2
    End Enum

    ''' <summary>仕入先別品名単価区分 (C15 SIRHIN_TANKA_KBN). Value set by order.</summary>
    Public Enum genmSirhinTankaKbn
        SirHin = 0
    End Enum

    ''' <summary>仕訳部門 (C15 SIWAKE_BMN: 0 しない / 1 する)</summary>
    Public Enum genmSiwakeBmn
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>使用区分 (SIYO_KBN: 0:使用しない 1:使用する)</summary>
    Public Enum genmSiyoKbn
        SiyoOff = 0
        SiyoOn = 1
    End Enum

    ''' <summary>承認オプション (C15 SYOUNIN_OPTION: 0 しない / 1 する)</summary>
    Public Enum genmSyouninOption
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>出荷フラグ (D07_JYU_BD.SYUKKA_FL: 0 未出荷, 1 出荷済; 一部 set by order)</summary>
    Public Enum genmSyukkaFl
        Mi = 0
        All = 1
        Itibu = 2
    End Enum

    ''' <summary>棚卸評価法 (M52_HIN.TANA_HOU: 0 標準原価, the same codes as genmGenkaHou)</summary>
    Public Enum genmTanaHou
        StandardCost = 0
    End Enum

    ''' <summary>棚卸数量区分 (C15 TANA_SUR_KBN). Values set by order.</summary>
    Public Enum genmTanaSurKbn
        Sur = 0
        Jur = 1
    End Enum

    ''' <summary>単価フラグ (TANKA_FL: 0 数量単価 / 1 ケース単価)</summary>
    Public Enum genmTankaFl
        parSur = 0
        parCase = 1
    End Enum

    ''' <summary>単価更新フラグ (C06_DENKU.TANKA_UPD_FL: 0 しない / 1 する)</summary>
    Public Enum genmTankaUpdFl
        Nasi = 0
        Kousin = 1
    End Enum

    ''' <summary>消費税端数処理区分 (TAX_HSU_FL: 0:切捨 1:切上 2:四捨五入)</summary>
    Public Enum genmTaxHsuFl
        Down = 0
    End Enum

    ''' <summary>消費税処理区分 (TAX_PROC_FL: 0:請求時外税 1:伝票毎外税 2:伝票毎内税 3:伝票明細毎外税
    ''' 9:税計算なし)</summary>
    Public Enum genmTaxProcFl
        SeiqSoto = 0
        DenSoto = 1
        DenUti = 2
        DenMeisaiSoto = 3
        Nasi = 9
    End Enum

    ''' <summary>定期売上オプション (C15 TEIKI_URI_OPTION: 0 しない / 1 する)</summary>
    Public Enum genmTeikiUriOption
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>転送フラグ (TENSO_FL: 0 未転送 / 1 転送済; 2, deleted after transfer, is written as
    ''' a literal)</summary>
    Public Enum genmTensoFl
        Mi = 0
        Sumi = 1
    End Enum

    ''' <summary>手数料負担区分 (M32_TOKSK.TESUURYO_FL: 0:当方 1:先方)</summary>
    Public Enum genmTesuuryoFl
        Touhou = 0
    End Enum

    ''' <summary>得意先別品名単価区分 (C15 TOKHIN_TANKA_KBN). Value set by order.</summary>
    Public Enum genmTokhinTankaKbn
        TokNouHin = 0
    End Enum

    ''' <summary>内訳フラグ (C06_DENKU.UTIWAKE_FL). Values set by order.</summary>
    Public Enum genmUtiwakeFl
        Nasi = 0
        Kari = 1
        Kasi = 2
        Both = 3
    End Enum

    ''' <summary>Webレポートオプション (C15 WEB_REPORT_OPTION: 0 しない / 1 する)</summary>
    Public Enum genmWebReportOption
        Nasi = 0
        Ari = 1
    End Enum

    ''' <summary>予定数量要否 (YOTEI_SUR_YOUHI: 0 不要)</summary>
    Public Enum genmYoteiSurYouhi
        NotNeed = 0
    End Enum

    ''' <summary>有効在庫区分 (C15 YUKOUZAIKO_KBN: 1 使用する)</summary>
    Public Enum genmYukoZaikoKbn
        Yes = 1
    End Enum

    ''' <summary>在庫計算基準日 (C15 ZAIKO_KJN: 伝票日付 or 入出庫日). Values set by order.</summary>
    Public Enum genmZaikoKjn
        DenYmd = 0
        HaitYmd = 1
    End Enum

    ''' <summary>在庫要否 (M52_HIN.ZAIKO_YOUHI: 0 不要 / 1 要)</summary>
    Public Enum genmZaikoYouhi
        NotNeed = 0
    End Enum

    ''' <summary>税区分の用途 (売上用/仕入用). Value set by order.</summary>
    Public Enum genmZeibun
        genmUri = 0
    End Enum

    ''' <summary>消費税計算方法 (C15 ZEI_KEISAN). Value set by order.</summary>
    Public Enum genmZeiKeisan
        Ikkatu = 0
    End Enum

    ''' <summary>消費税算出区分 (C15 ZEI_SANSYUTU). Value set by order.</summary>
    Public Enum genmZeiSansyutu
        Gyou = 0
    End Enum

    ''' <summary>税伝フラグ (ZEIDEN_FL: 0 通常行 / 1 消費税行)</summary>
    Public Enum genmZeidenFl
        NrmLine = 0
        ZeiLine = 1
    End Enum

    ''' <summary>入金伝票種別 (D71_NYUKN_HD.NYUDEN_SYU_FL). Values set by order.</summary>
    Public Enum enmTorihiki_Nyusyu
        Kakekin = 1
        Genkinkake = 2
        Tegata = 3
        Azuke = 4
    End Enum

    ''' <summary>支払伝票種別 (D81_SHA_HD.SHADEN_SYU_FL). Values set by order.</summary>
    Public Enum enmTorihiki_Shasyu
        Kakekin = 1
        Genkinkake = 2
        Tegatadasi = 3
        Azuke = 4
    End Enum

End Module
