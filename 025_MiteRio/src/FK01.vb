Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic

''' <summary>
''' Members of a Module are shared and reachable unqualified from anywhere in MiteRio, so one
''' screen's change to a global here is seen by every other screen. Public Const values are copied
''' into the calling code when it compiles, so changing one means rebuilding every project that uses
''' it.
''' </summary>
Public Module FK01

    '★定数　★★★★★★★★★★★★★★★★★★★★★★★★★
    Private Const C_MODULE_NAME As String = "MDL_FK01"   'モジュール名

    '■簡略版【分割請求書）
    Public Const GC_KMK_BUNKATSU_FOR_URI As Boolean = False

    '■タンマツパスワード
    Public Const GC_TANMATU_MNT_PWD As String = "<MAINTENANCE_PASSWORD>"     '端末メンテナンスパスワード
    Public Const GC_TANMATU_CLR_PWD As String = "<CLEAR_PASSWORD>"   '端末情報.各種(倉庫等)記憶クリアパスワード
    '■管理者エリア行動パスワード
    Public Const GC_ADMIN_KOTEI_PWD As String = "<ADMIN_PASSWORD>"

    '■＊＊＊マスターエントリー許可なし(ランナー/会計Ｑなど)のタンマツＩＤ.先頭２桁
    Public Const GC_NO_LICENCE_TANMATU_ID As String = "AS01"

    '－－－ひな型ディレクトリ　短縮名　－－－衝突しないように　グローバルとしておく
    Public Const GC_AVI_FOLDERNM As String = "Avi"             'Aviファイル
    Public Const GC_VBEXE_FOLDERNM As String = "Bin"           'フォルダ名
    Public Const GC_ERRLOG_FOLDERNM As String = "ErrLog"      'フォルダ名
    Public Const GC_IMAGE_FOLDERNM As String = "Img"          'フォルダ名
    Public Const GC_REGIST_FOLDERNM As String = "Reg"             'フォルダ名
    Public Const GC_TEMP_FOLDERNM As String = "Temp"           'フォルダ名
    Public Const GC_XLS_FOLDERNM As String = "Xls"             'フォルダ名
    Public Const GC_REP_FOLDERNM As String = "RepDesign"        'フォルダ名
    Public Const GC_SKIN_FOLDERNM As String = "ComSkin"        'フォルダ名
    Public Const GC_MANUAL_FOLDERNM As String = "Manual"       'フォルダ名

    '－－－ひな型内の[主]設定ファイル名　－－－
    Public Const GC_MAIN_UDL_FILENM As String = "MainDB.udl"
    Public Const GC_MAIN_INI_FILENM As String = "FkHanbai.ini"

    Public Const GC_PG_INI_FILENM As String = "FkHb_PgInfo.ini"  '画面情報のインストール

    '－－－ひな型内の参照ファイル格納場所　－－－
    Public Const GC_XLS_TEMPLATE_FIX As String = "FkHb_ListFmt"    'xls標準書式

    '－－－ひな型スキンファイル　－－－
    Public Const GC_SKIN_FILENM_COMMON As String = "FKCommonSkin.skn"  '共通名称
    Public Const GC_SKIN_FILENM_HYO As String = "FKHyoSkin.skn" '標準色担当以外
    Public Const GC_SKIN_FILENM_LINE As String = "FKLineSkin.skn" '明細画面

    '■バックアップ
    Public Const GC_FTP_DIR As String = "ftp://ftp.example/home/ftp_dl/" '転送先フォルダ

    Public Const GC_FTP_LOGIN_USER As String = "<FTP_USER>"        'ログインする名前
    Public Const GC_FTP_LOGIN_PASS As String = "<FTP_PASSWORD>"       'パスワード


    '■伝区コード(定数Ver)
    Public Const GC_HTU_DEN_BNR_CD As String = "0"      '発注
    Public Const GC_SIR_DEN_BNR_CD As String = "1"      '仕入
    Public Const GC_SHA_DEN_BNR_CD As String = "3"      '車両請求
    ''' <summary>
    ''' The slip category codes are single characters mixing digits and letters ("C" here, "A" for
    ''' 商品), so they must be compared as text. The first character of every 伝票区分 code below is one
    ''' of these; for example, 売上 "5" leads "510" to "591".
    ''' </summary>
    Public Const GC_MIT_DEN_BNR_CD As String = "C"      '見積
    Public Const GC_JYU_DEN_BNR_CD As String = "4"      '受注
    Public Const GC_URI_DEN_BNR_CD As String = "5"      '売上
    Public Const GC_NYK_DEN_BNR_CD As String = "6"      '入金
    Public Const GC_NSK_DEN_BNR_CD As String = "7"      '入出庫
    Public Const GC_HEN_DEN_BNR_CD As String = "8"      '返品処理
    Public Const GC_JDO_DEN_BNR_CD As String = "9"      '自動消費税計算
    Public Const GC_PRD_DEN_BNR_CD As String = "A"      '商品

    '■■伝票区分コード(定数Ver)
    '--発注--
    Public Const GC_HTU_DENKU_K_HTU As String = "010"      '発注:見積
    ''' <summary>
    ''' Each 伝票区分 code is three characters: the category code, then a group digit, then a line kind.
    ''' Within 発注 the K, G and M groups use 1, 2 and 3 as the middle digit. The last digit keeps its
    ''' meaning across groups, so 値引 is "012", "022" and "032".
    ''' </summary>
    Public Const GC_HTU_DENKU_K_NEB As String = "012"      '発注:値引
    Public Const GC_HTU_DENKU_K_KEI As String = "013"      '発注:計上
    Public Const GC_HTU_DENKU_K_KEI_MIHARAI As String = "014"      '発注:計上未払計上
    Public Const GC_HTU_DENKU_G_HTU As String = "020"      '発注:見積
    Public Const GC_HTU_DENKU_G_NEB As String = "022"      '発注:値引
    Public Const GC_HTU_DENKU_G_KEI As String = "023"      '発注:計上
    Public Const GC_HTU_DENKU_M_HTU As String = "030"      '発注:見積
    Public Const GC_HTU_DENKU_M_NEB As String = "032"      '発注:値引
    Public Const GC_HTU_DENKU_M_KEI As String = "033"      '発注:計上
    ''' <summary>
    ''' Every category puts its 摘要行 at x90 and メモ at x91 (for example 売上 590/591 and 見積 C90/C91).
    ''' Code that detects these rows by their last two characters relies on that layout.
    ''' </summary>
    Public Const GC_HTU_DENKU_TEK As String = "090"      '摘要行
    Public Const GC_HTU_DENKU_MEMO As String = "091"      'メモ
    '--仕入--
    Public Const GC_SIR_DENKU_K_SIR As String = "110"      '仕入:仕入
    Public Const GC_SIR_DENKU_K_HEN As String = "111"      '仕入:返品
    Public Const GC_SIR_DENKU_K_NEB As String = "112"      '仕入:値引
    Public Const GC_SIR_DENKU_K_KEI As String = "113"      '仕入:計上
    Public Const GC_SIR_DENKU_K_KEI_MIHARAI As String = "114"       '仕入:計上未払計上
    Public Const GC_SIR_DENKU_G_SIR As String = "120"      '仕入:仕入
    Public Const GC_SIR_DENKU_G_HEN As String = "121"      '仕入:返品
    Public Const GC_SIR_DENKU_G_NEB As String = "122"      '仕入:値引
    Public Const GC_SIR_DENKU_G_KEI As String = "123"      '仕入:計上
    Public Const GC_SIR_DENKU_M_SIR As String = "130"      '仕入:仕入
    Public Const GC_SIR_DENKU_M_HEN As String = "131"       '仕入:返品
    Public Const GC_SIR_DENKU_M_NEB As String = "132"      '仕入:値引
    Public Const GC_SIR_DENKU_M_KEI As String = "133"      '仕入:計上
    Public Const GC_SIR_DENKU_TEK As String = "190"      '摘要行
    Public Const GC_SIR_DENKU_MEMO As String = "191"      'メモ
    '--車両請求--
    Public Const GC_SHA_DENKU_K_FUR As String = "310"      '車両請求:通常
    Public Const GC_SHA_DENKU_K_TES As String = "311"       '車両請求:手数料
    Public Const GC_SHA_DENKU_K_GEN As String = "312"       '車両請求:源泉
    Public Const GC_SHA_DENKU_K_KOG As String = "313"       '車両請求:工事
    Public Const GC_SHA_DENKU_K_TEG As String = "314"       '車両請求:単価
    Public Const GC_SHA_DENKU_K_NEB As String = "317"       '車両請求:値引
    Public Const GC_SHA_DENKU_K_SOU As String = "318"       '車両請求:相殺
    ''' <summary>
    ''' The third character runs past 9 into letters here. Ordinal string order still holds ("318"
    ''' &lt; "31A" &lt; "31B"), but the codes cannot be turned into numbers.
    ''' </summary>
    Public Const GC_SHA_DENKU_K_KAWASON As String = "31A"   '車両請求:為替損益

    Public Const GC_SHA_DENKU_K_KAWAEKI As String = "31B"   '車両請求:為替益

    ''' <summary>
    ''' 車両請求 uses 38x for its M group rather than following the 1/2/3 middle digit of 発注. Its last
    ''' digits match the K group, so 手数料 is "311" and "381". 前払金 "389" exists only on the M side.
    ''' </summary>
    Public Const GC_SHA_DENKU_M_FUR As String = "380"      '車両請求:通常
    Public Const GC_SHA_DENKU_M_TES As String = "381"       '車両請求:手数料
    Public Const GC_SHA_DENKU_M_GEN As String = "382"       '車両請求:源泉
    Public Const GC_SHA_DENKU_M_KOG As String = "383"       '車両請求:工事
    Public Const GC_SHA_DENKU_M_TEG As String = "384"       '車両請求:単価
    Public Const GC_SHA_DENKU_M_NEB As String = "387"       '車両請求:値引
    Public Const GC_SHA_DENKU_MAEFU As String = "389"       '車両請求:前払金

    '--見積--
    Public Const GC_MIT_DENKU_MIT As String = "C10"      '見積:見積
    Public Const GC_MIT_DENKU_NEB As String = "C12"      '見積:値引
    Public Const GC_MIT_DENKU_KEI As String = "C13"      '見積:計上
    Public Const GC_MIT_DENKU_TEK As String = "C90"      '摘要行
    Public Const GC_MIT_DENKU_MEMO As String = "C91"       'メモ
    ''' <summary>
    ''' CA1 to CA4 have "A" as the middle character, so they sort after C13 and C90/C91 in ordinal
    ''' order.
    ''' </summary>
    Public Const GC_MIT_DENKU_SKE As String = "CA1"       '作位①
    Public Const GC_MIT_DENKU_SKE_KAI As String = "CA2"   '作位解
    Public Const GC_MIT_DENKU_CKE As String = "CA3"       '中立②
    Public Const GC_MIT_DENKU_CKE_KAI As String = "CA4"   '中立解
    '--受注--
    Public Const GC_JYU_DENKU_K_JYU As String = "410"      '受注:通常
    Public Const GC_JYU_DENKU_K_NEB As String = "412"       '受注:値引
    Public Const GC_JYU_DENKU_K_KEI As String = "413"       '受注:計上
    Public Const GC_JYU_DENKU_G_JYU As String = "420"      '受注:通常
    Public Const GC_JYU_DENKU_G_NEB As String = "422"      '受注:値引
    Public Const GC_JYU_DENKU_G_KEI As String = "423"      '受注:計上
    Public Const GC_JYU_DENKU_M_JYU As String = "430"      '受注:通常
    Public Const GC_JYU_DENKU_M_NEB As String = "432"       '受注:値引
    Public Const GC_JYU_DENKU_M_KEI As String = "433"       '受注:計上
    Public Const GC_JYU_DENKU_TEK As String = "490"      '摘要行
    Public Const GC_JYU_DENKU_MEMO As String = "491"       'メモ
    '--売上--
    Public Const GC_URI_DENKU_K_URI As String = "510"       '売上:売上
    Public Const GC_URI_DENKU_K_HEN As String = "511"       '売上:返品
    Public Const GC_URI_DENKU_K_NEB As String = "512"       '売上:値引
    Public Const GC_URI_DENKU_K_KEI As String = "513"       '売上:計上
    Public Const GC_URI_DENKU_G_URI As String = "520"       '売上:売上
    Public Const GC_URI_DENKU_G_HEN As String = "521"       '売上:返品
    Public Const GC_URI_DENKU_G_NEB As String = "522"       '売上:値引
    Public Const GC_URI_DENKU_G_KEI As String = "523"       '売上:計上
    Public Const GC_URI_DENKU_M_URI As String = "530"       '売上:売上
    Public Const GC_URI_DENKU_M_HEN As String = "531"       '売上:返品
    Public Const GC_URI_DENKU_M_NEB As String = "532"       '売上:値引
    Public Const GC_URI_DENKU_M_KEI As String = "533"       '売上:計上
    Public Const GC_URI_DENKU_TEK As String = "590"       '摘要行
    Public Const GC_URI_DENKU_MEMO As String = "591"       'メモ
    '--入金--
    Public Const GC_NYK_DENKU_K_FUR As String = "610"      '入金:通常
    Public Const GC_NYK_DENKU_K_TES As String = "611"       '入金:手数料
    Public Const GC_NYK_DENKU_K_GEN As String = "612"       '入金:源泉
    Public Const GC_NYK_DENKU_K_KOG As String = "613"       '入金:工事
    Public Const GC_NYK_DENKU_K_TEG As String = "614"       '入金:単価
    Public Const GC_NYK_DENKU_K_NEB As String = "617"       '入金:値引
    Public Const GC_NYK_DENKU_K_SOU As String = "618"       '入金:相殺
    ''' <summary>
    ''' As with 車両請求, 61A and 61B extend the K range with letters. "660" below has middle digit 6
    ''' and sits outside both the 61x and 68x ranges.
    ''' </summary>
    Public Const GC_NYK_DENKU_K_KAWASON As String = "61A"    '為替損耗
    Public Const GC_NYK_DENKU_K_KAWAEKI As String = "61B"   '為替益
    Public Const GC_NYK_DENKU_K_KEKEFURI As String = "660"       '入金:決済振分
    ''' <summary>
    ''' The M group mirrors the K group's last digits, so 通常 is "610" and "680", and 値引 is "617" and
    ''' "687".
    ''' </summary>
    Public Const GC_NYK_DENKU_M_FUR As String = "680"       '入金:通常
    Public Const GC_NYK_DENKU_M_TES As String = "681"       '入金:手数料
    Public Const GC_NYK_DENKU_M_GEN As String = "682"       '入金:源泉
    Public Const GC_NYK_DENKU_M_KOG As String = "683"       '入金:工事
    Public Const GC_NYK_DENKU_M_TEG As String = "684"       '入金:単価
    Public Const GC_NYK_DENKU_M_NEB As String = "687"       '入金:値引
    Public Const GC_NYK_DENKU_MAEFU As String = "689"       '入金:前受金
    '-入出庫-
    Public Const GC_NSK_DENKU_NYUSYUKO As String = "710"      '入出庫:通常
    ''' <summary>
    ''' 入庫, 出庫 and 棚卸 are kept apart from 通常 "710" by their last digit only.
    ''' </summary>
    Public Const GC_NSK_DENKU_NYUKO As String = "711"      '入出庫:入庫
    Public Const GC_NSK_DENKU_SYUKO As String = "712"      '入出庫:出庫
    Public Const GC_NSK_DENKU_TANA As String = "713"      '入出庫:棚卸
    Public Const GC_NSK_DENKU_TEK As String = "790"      '摘要行
    '--返品処理--
    Public Const GC_HEN_DENKU_HEN As String = "810"      '返品処理:返品
    '--自動消費税--
    Public Const GC_JDO_DENKU_K_URI_ZEI As String = "961"      '自動消費税:売上
    ''' <summary>
    ''' Automatic tax lines use middle digits 6, 7 and 8 for K, G and M. The last digit is 1 on the
    ''' 売上 side and 5 on the 仕入 side, as in "961" and "965".
    ''' </summary>
    Public Const GC_JDO_DENKU_K_SIR_ZEI As String = "965"      '自動消費税:仕入
    Public Const GC_JDO_DENKU_G_URI_ZEI As String = "971"      '自動消費税:売上
    Public Const GC_JDO_DENKU_G_SIR_ZEI As String = "975"       '自動消費税:仕入
    Public Const GC_JDO_DENKU_M_URI_ZEI As String = "981"      '自動消費税:売上
    Public Const GC_JDO_DENKU_M_SIR_ZEI As String = "985"       '自動消費税:仕入
    ''' <summary>
    ''' The 99x codes are the tax-included variants: 991 and 992 for 売上, 995 to 997 for 仕入.
    ''' </summary>
    Public Const GC_JDO_DENKU_K_URI_ZEI_SEIQ As String = "991"      '自動消費税:売上（税込）
    Public Const GC_JDO_DENKU_M_URI_ZEI_SEIQ As String = "992"      '自動消費税:売上（税込）－免税
    Public Const GC_JDO_DENKU_K_SIR_ZEI_SIHA As String = "995"      '自動消費税:仕入（税込）
    Public Const GC_JDO_DENKU_M_SIR_ZEI_SIHA As String = "996"      '自動消費税:仕入（税込）－免税
    Public Const GC_JDO_DENKU_K_SIR_ZEI_SIHA_MIHARAI As String = "997" '自動消費税:仕入計上未払（税込）
    '-商品-
    Public Const GC_PRD_DENKU_SEIHIN As String = "A10"      '商品:製品
    ''' <summary>
    ''' 製品 and 部材 differ only in the last digit ("A10" and "A11").
    ''' </summary>
    Public Const GC_PRD_DENKU_BUZAI As String = "A11"      '商品:部材
    Public Const GC_PRD_DENKU_TEK As String = "A90"      '摘要行
    Public Const GC_PRD_DENKU_MEMO As String = "A91"       'メモ

    ''' <summary>
    ''' R02 一括請求書用
    ''' </summary>
    Public Const GC_IKKATUZEI_DEN_NO As Integer = 999999999

    ''' <summary>
    ''' The customer and supplier catch-all codes hold the same 14-character value, so the code
    ''' alone cannot show which side it belongs to. The constant used at the call site decides that.
    ''' </summary>
    Public Const GC_ALLMIGHTY_TOKSK_CD As String = "99999999999999"
    Public Const GC_ALLMIGHTY_SIRSK_CD As String = "99999999999999"

    ''' <summary>
    ''' Exactly 24 ASCII hyphens. A string comparison against it needs the same count and the same
    ''' characters.
    ''' </summary>
    Public Const GC_EXCEPT_YAYOI_HJO As String = "------------------------"

    ''' <summary>
    ''' Full-width asterisk (U+FF0A), which is a different character from the ASCII "*". Tests or
    ''' replacements using the ASCII asterisk will not match it.
    ''' </summary>
    Public Const GC_DEADNAME_CHR As String = "＊"

    'R02 税率変更対応
    Public Const GC_TUKA_CD_JPY As String = "JPY"

    Private Const C_ERRLOG_KILL_MONTH As Integer = 6

    ''' <summary>
    ''' Kept as Integer, so any counter compared with it must be numeric, not text.
    ''' </summary>
    Public Const GC_SAIBAN_WARNING_POINT As Integer = 50000


    '■■■■■管理者エリア行動コード
    Public Const GC_ADMIN_TAN_CD As String = "9999"

    '■■■■■画面・機能・行動を制御するためのエリア定数
    Public Const GC_KENGEN_MASK_USE As Integer = &H1          '使用可                  
    ''' <summary>
    ''' Each mask is a single bit (&amp;H1 through &amp;H100), so rights combine with Or and are
    ''' tested with And. For example, USE Or ADD Or PRINT = &amp;H45, and (&amp;H45 And
    ''' GC_KENGEN_MASK_EDIT) = 0 means no edit right.
    ''' </summary>
    Public Const GC_KENGEN_MASK_EXECUTE As Integer = &H2          '実行
    Public Const GC_KENGEN_MASK_ADD As Integer = &H4          '追加
    Public Const GC_KENGEN_MASK_EDIT As Integer = &H8          '変更
    Public Const GC_KENGEN_MASK_DELETE As Integer = &H10         '削除
    Public Const GC_KENGEN_MASK_EXPORT As Integer = &H20         '・・・エイミング用
    Public Const GC_KENGEN_MASK_PRINT As Integer = &H40         '印刷
    Public Const GC_KENGEN_MASK_EXCEL As Integer = &H80         'Excel採用
    Public Const GC_KENGEN_MASK_SYOKAI As Integer = &H100        '初期画面表示可否
    ''' <summary>
    ''' Integer.MaxValue is &amp;H7FFFFFFF, with bits 0 to 30 all set. It therefore passes every
    ''' single-bit test above, and any new bit up to &amp;H40000000 as well. The sign bit is never
    ''' set.
    ''' </summary>
    Public Const GC_KENGEN_MASK_ALL As Integer = Integer.MaxValue '全ての行動に対し


    Public Const GC_PREFIX_ERR_LOG As String = "Com01Err" '程序错误ログ
    Public Const GC_PREFIX_JIKKO_LOG As String = "Jikko"

    '★Ｇ変数　共通　★★★★★★★★★★★★
    'DB
    Public gcnnMain As Com01
    '実行ディレクトリ
    Public gstrDirNm As String
    '短縮名
    Public gstrAviDirNm As String
    Public gstrExeDirNm As String
    Public gstrLogDirNm As String
    Public gstrMyLogDirNm As String


    Public gstrRegDirNm As String
    Public gstrMyRegDirNm As String
    Public gstrImgDirNm As String
    Public gstrTmpDirNm As String
    Public gstrMyTmpDirNm As String
    Public gstrXlsDirNm As String
    Public gstrRepDirNm As String
    Public gstrSkinDirNm As String
    Public gstrManualDirNm As String
    'ini
    Public gstrMyIniFullPath As String
    Public gstrMyPgIniFullPath As String
    '会社コード
    Public gstrKaiCd As String
    Public gstrKaiMei As String
    Public gstrKaiRyk As String
    '処理日付
    Public gstrSetlYmd As String
    Public gstrSyoriYmd As String
    Public gstrSyoriYear As String
    Public gstrSyoriMonth As String
    Public gstrSyoriDay As String
    '担当者
    Public gstrInpMan As String
    Public gstrInpBuka As String
    Public gstrInpJigyou As String
    '端末
    Public gstrTanmatu As String
    Public gstrTanmatuName As String
    '現在の画面Caption
    Public gstrFormCaption As String
    Public gstrPgID As String
    Public gstrPgNm As String
    'キーコード
    Public glngKyokaKbn As Integer
    'メインメニュー側で起動できるかどうかの許可区分
    Public gstrAddParam() As String         '渡されたパラメータの配列
    ''' <summary>
    ''' Held as Integer, while the user32 declarations at the end of this module take IntPtr. The
    ''' value must be converted (New IntPtr(...)) before it is passed to them.
    ''' </summary>
    Public glngMainMenu_hWnd As Integer       'メインMenuのウィンドウハンドル
    'メインメニュー端末情報
    '既定プリンター名
    Public gstrDefaultPrinterNm As String

    'MDL_CtlとMDL_FK01とは同じ色でないとおかしい
    'スキン関係（色）
    Public gcolorFormBack As System.Drawing.Color        'フォームの背景色
    Public gcolorFormFore As System.Drawing.Color        'フォームの前景色
    Public gcolorTitleBack As System.Drawing.Color       'タイトルの背景色
    Public gcolorTitleFore As System.Drawing.Color       'タイトルの前景色
    Public gcolorLabelBack As System.Drawing.Color       'ラベルの背景色
    Public gcolorLabelFore As System.Drawing.Color       'ラベルの前景色
    Public gcolorButtonBack As System.Drawing.Color      '一般ボタンの背景色
    Public gcolorButtonFore As System.Drawing.Color      '一般ボタンの前景色
    Public gcolorGokeiBack As System.Drawing.Color       '合計欄の背景色
    Public gcolorGokeiFore As System.Drawing.Color       '合計欄の前景色
    Public gcolorChangeRow As System.Drawing.Color       '交互行色
    Public gcolorLightBlue As System.Drawing.Color       'ライトBLUE色
    Public gcolorModeNew As System.Drawing.Color        'New操作モード
    Public gcolorModeEdt As System.Drawing.Color        '編集操作モード
    Public gcolorModeDel As System.Drawing.Color        '削除操作モード
    'スキン関係（文字列）
    Public glngColorLock As System.Drawing.Color
    Public glngColorUnLock As System.Drawing.Color

    Public gusrEditerCharSet_MstCd As gtypCdTxtEditorCharSetting        'マスター番号入力カスタム設定情報
    Public gusrEditerCharSet_DenNo As gtypCdTxtEditorCharSetting        '伝票系番号入力カスタム設定情報

    '- 出力書式情報   -----------------------------------------------------------
    Public gstrFmtTankaSyosuDisp As String       '単価(小数点)表示書式(,は桁の印)
    Public gstrFmtSurSyosuDisp As String       '数量(小数点)表示書式(,は桁の印)
    Public gstrFmtJurSyosuDisp As String       '重量(小数点)表示書式(,は桁の印)
    Public gstrFmtNagasaSyosuDisp As String      '長さ(小数点)表示書式(,は桁の印)
                                               '－－－－－計算時情報－－－－
    Public gstrFmtTankaSyosuCalc As String       '単価(小数点)単価計算書式(,は桁の印)
    Public gstrFmtSurSyosuCalc As String       '数量(小数点)数量計算書式(,は桁の印)
    Public gstrFmtJurSyosuCalc As String       '重量(小数点)重量計算書式(,は桁の印)
    Public gstrFmtNagasaSyosuCalc As String      '長さ(小数点)長さ計算書式(,は桁の印)
                                                 '有効重量計算用
    Public gstrFmtJurYukoCalc As String      '重量(小数点)有効重量計算書式(,は桁の印)
    '------------ 品名情報  --------------------------------
    Public gstrFmtHinMstTankaSyosuDisp As String    '単価(小数点) 品名単価 書式
    Public gstrFmtHinMstSurSyosuDisp As String    '数量(小数点) 品名数量 書式
    Public gstrFmtHinMstJurSyosuDisp As String    '数量(小数点) 品名重量 書式
    Public gstrFmtHinMstNagasaSyosuDisp As String    '長さ(小数点)品名長さ 書式


    'R01 in Dir110
    Public m_dtC12 As DataTable
    '伝票可能期間
    Public gunyKAISI_YMD As String    '開始年月日...ユーザー別設定値
    Public gunyKESSAN_MD As String    '決算日（月日のみ）

    '■■■■■システム管理.使用区分
    '【売上処理】
    Public gunyZEI_SANSYUTU As genmZeiSansyutu  '消費税算出区分
    ''' <summary>
    ''' Enum-typed settings start at 0 until they are loaded. Each therefore behaves as whichever
    ''' member has the value 0, or as an unnamed 0 if the enum has none.
    ''' </summary>
    Public gunyZEI_KEISAN As genmZeiKeisan     '消費税計算方法

    Public gunyZEI_CD As String            '初期表示消費税コード
    Public gunyTAX_LAST_LINE_NO As Integer            '税額計上位置

    Public gunyKAZEI_URI_CD As String       '課税売上科目
    Public gunyKAZEI_SIR_CD As String       '課税仕入科目

    Public gunyHIKZI_URI_CD As String       '課税売上科目
    Public gunyHIKZI_SIR_CD As String       '課税仕入科目

    '【商品管理】
    Public gunyINP_MIN_YMD As String    '入力開始年月.ユーザーデフォルト別設定値
    Public gunyINP_MAX_YMD As String    '入力開始年月.ユーザーデフォルト別設定値
    Public gunyINP_MIN_YMD_JYUHTU As String    '入力開始年月.受発注専用

    Public gunyINP_MAX_YMD_JYUHTU As String    '入力開始年月.受発注専用

    Public gunyINP_TAN_KBN As genmInpTanKbn          '入出庫入力時の単位選択 '090304

    '2014/05/13 有効在庫区分追加
    Public gunyYUKOUZAIKO_KBN As genmYukoZaikoKbn      '有効在庫区分

    Public gunyDLT_LOG_YMD As String    '削除ログ情報を保持する年月数  

    'データ消去用
    Public gunyDLT_SETL_YMD As String    '合算_決算月

    '品名マスター参照時に使用する単価区分の初期値
    Public gunyTOKHIN_TANKA_KBN As genmTokhinTankaKbn '得意先別品名単価を使用するか 1999/06/29 add
    Public gunySIRHIN_TANKA_KBN As genmSirhinTankaKbn '仕入先別品名単価を使用するか 1999/06/29 add
    Public gunyUSE_SOUKO As genmKyokaKbn '倉庫を使用するかどうか 2000/06/27
    Public gunyUSE_IRISU_CASE As genmKyokaKbn '入数ケースを使用するかどうか 20009/07/06
    Public gunyUSE_KENMEI As genmKyokaKbn '件名を使用するかどうか 2000/03/21
    '原価集計依存区分
    Public gunyCHECK_GENKAWARE As genmCheck3Type               'チェック区分(0:しない 1:警告 2:エラー)
    ''' <summary>
    ''' A setting left unloaded stays 0, which the comments on these three describe as しない, so the
    ''' check is skipped rather than warned or refused.
    ''' </summary>
    Public gunyCHECK_ZAIKO As genmCheck3Type               'チェック区分(0:しない 1:警告 2:エラー)
    Public gunyCHECK_YOSINGAKU As genmCheck3Type                'チェック区分(0:しない 1:警告 2:エラー)
    '受発注エントリチェック区分
    Public gunyJYU_YOSHIN_CHECK As genmKyokaKbn            '与信チェック(0:行なう, 1:行なわない
    ''' <summary>
    ''' Same default applies: before loading, each of these genmKyokaKbn switches holds the member
    ''' whose value is 0.
    ''' </summary>
    Public gunyUSE_RELAY_SOUKO_HENKO As genmKyokaKbn  '# 倉庫中継変更を行うかどうか
    Public gunyUSE_NYUKN_KESI As genmKyokaKbn   '# 入金消込を行うか
    Public gunyUSE_SHA_KESI As genmKyokaKbn     '#車両請求消込を行うか       2010/08/28
    'R02 棚卸棚番単位別入力区分について
    Public gunyTANA_SUR_KBN As genmTanaSurKbn          '棚卸　入力数量

    '■　入力時点での過去履歴.画面表示履歴区分　参照先
    Public gunyRIREKI_KBN As genmRirekiKbn    '##過去見積取り込み時の表示区分

    '【受発注処理】　【棚卸し】
    Public gunyTANA_HOU As genmTanaHou '棚卸し入力メニューを倉庫別にするか(0)、品名別にするか(1) 1999/09/01 add
    Public gunyGENKA_HOU As genmGenkaHou '移動平均を倉庫別にするか(0)、全社計にするか(1) 1999/09/01add

    '【年次処理】
    Public gunyZAIKO_KJN As genmZaikoKjn               '在庫金額基準(0:後入後出 1:先入先出方法 2:移動平均法 3:最終仕入原価法)
    '-COM01.ini-
    Public gunyKAIKEI_SOFT As genmKaikeiSoft '会計ソフトコード
    Public gunySIWAKE_BMN As genmSiwakeBmn '仕分け部門
    Public gunyMIHARAI_OPTION As genmMiharaiOption '＃未払金オプション
    Public gunyMOBILE_SYUKKA_OPTION As genmMobileSyukkaOption ''モバイル出荷処理オプション

    'COM01Sys.ini
    '●R02対応
    Public gunyBUGYO_21_WAREKI_HOSEI As Integer  '21年問題の和暦補正値
    ''' <summary>
    ''' Digit counts start at 0 until loaded. Any formatting or padding built from them gets zero
    ''' width until then.
    ''' </summary>
    Public gunyBUGYO_I_KETA_KMK_CD As Integer  '入力桁.科目
    Public gunyBUGYO_I_KETA_HJO_CD As Integer  '入力桁.補助
    Public gunyBUGYO_I_KETA_BMN_CD As Integer  '入力桁.部門
    Public gunyBUGYO_I_KETA_TORSK_CD As Integer  '入力桁.取先
    Public gunyBUGYO_I_KETA_DEN_NO As Integer  '入力桁.伝票No


    '2014/6/27 追加
    '▽■□■▽■ここから追加■▽□■▽■
    Public gunyAKAKUROTENKI_KBN As genmAkakuroTenkiKbn
    '▲■□■▲■ここまで追加■▲□■▲■

    '***************************************************************************** 2015/7/10 ここから	
    Public gunyTENKIKYOKA_KBN As genmKyokaKbn
    '***************************************************************************** 2015/7/10 ここまで
    'R01.10 共通化
    Public gunySIHAKYOKA_KBN As genmKyokaKbn
    'R01.10 共通化

    ''20180515 棚卸　共通化
    Public gunyTANAKYOKA_KBN As genmKyokaKbn
    ''20180515 棚卸　共通化

    '受発注初期表示関係***************************************************************************** 2015/10/8 受発注初期表示対応　ここから	
    Public gunyKNSK_INIT_JIGYOU As genmKnskInitJigyou
    Public gunyKNSK_INIT_URI_NOUNYU As genmKnskInitUriNounyu
    Public gunyKNSK_INIT_URI_HIN As genmKnskInitUriHin
    Public gunyKNSK_INIT_SIR_CHOKUSO As genmKnskInitSirChokuso
    Public gunyKNSK_INIT_SIR_HIN As genmKnskInitSirHin
    Public gunyDENPYO_KENSAKU_INIT_ON As genmKyokaKbn

    'No3065	./////////////////////////////////////////////////////////////
    Public gunyMAIL_PORT As Integer
    Public gunySMTP_SERVER As String
    Public gunyPRD_MAIL_TO As String
    Public gunyPRD_KAISO_COUNT As Integer
    'No3065	./////////////////////////////////////////////////////////////

    '単価(小数点)表示書式(,は桁の印) 'No3205
    Public gKetaTANKA_SYOSU_DISP As Integer       '単価(小数点)表示書式(,は桁の印)
    ''' <summary>
    ''' These Integer digit counts sit beside the gstrFmt* format strings above. When one is
    ''' changed, the matching format should be changed to agree with it.
    ''' </summary>
    Public gKetaSUR_SYOSU_DISP As Integer       '数量(小数点)表示書式(,は桁の印)
    Public gKetaJUR_SYOSU_DISP As Integer       '重量(小数点)表示書式(,は桁の印)
    Public gKetaNAGASA_SYOSU_DISP As Integer      '長さ(小数点)表示書式(,は桁の印)
                                                  '－－－－－計算時情報－－－－
    Public gKetaTANKA_SYOSU_CALC As Integer       '単価(小数点)単価計算書式(,は桁の印)
    Public gKetaSUR_SYOSU_CALC As Integer       '数量(小数点)数量計算書式(,は桁の印)
    Public gKetaJUR_SYOSU_CALC As Integer       '重量(小数点)重量計算書式(,は桁の印)
    Public gKetaNAGASA_SYOSU_CALC As Integer      '長さ(小数点)長さ計算書式(,は桁の印)
                                                  '有効重量計算用
    Public gKetaJUR_YUKO_CALC As Integer      '重量(小数点)有効重量計算書式(,は桁の印)
    '------------ 品名情報  --------------------------------
    Public gKetaHINMST_TANKA_SYOSU_DISP As Integer    '単価(小数点) 品名単価 書式
    Public gKetaHINMST_SUR_SYOSU_DISP As Integer    '数量(小数点) 品名数量 書式
    Public gKetaHINMST_JUR_SYOSU_DISP As Integer    '重量(小数点) 品名重量 書式
    Public gKetaHINMST_NAGASA_SYOSU_DISP As Integer    '長さ(小数点)品名長さ 書式
                                                       'No3205

    Public gstrKIKAKU_TITLE As String        '【汎用スキル】得意先扱い規格名をセット #3478


    ''' <summary>
    ''' Empty until loaded (Nothing, not ""). Labels built from them show nothing for an unset name.
    ''' </summary>
    Public gstrTOKSK_KBN1 As String        '得意先区分名      R02対応
    Public gstrTOKSK_KBN2 As String        '得意先区分名      R02対応
    Public gstrTOKSK_KBN3 As String        '得意先区分名      R02対応
    Public gstrTOKSK_KBN4 As String        '得意先区分名      R02対応
    Public gstrTOKSK_KBN5 As String        '得意先区分名      R02対応

    Public gstrSIRSK_KBN1 As String        '仕入先区分名      R02対応
    Public gstrSIRSK_KBN2 As String        '仕入先区分名      R02対応
    Public gstrSIRSK_KBN3 As String        '仕入先区分名      R02対応
    Public gstrSIRSK_KBN4 As String        '仕入先区分名      R02対応
    Public gstrSIRSK_KBN5 As String        '仕入先区分名      R02対応

    Public gstrHIN_KBN1 As String        '品名区分名        
    Public gstrHIN_KBN2 As String        '品名区分名        
    Public gstrHIN_KBN3 As String        '品名区分名
    Public gstrHIN_KBN4 As String        '品名区分名        
    Public gstrHIN_KBN5 As String        '品名区分名 '0152     

    Public gstrHIN_BNR1 As String        '品名分類名
    Public gstrHIN_BNR2 As String        '品名分類名
    Public gstrHIN_BNR3 As String        '品名分類名        
    Public gstrHIN_BNR4 As String        '品名分類名
    Public gstrHIN_BNR5 As String        '品名分類名        
    Public gstrHIN_BNR6 As String        '品名分類名



    ''伝票種類機能別使用区分-------------------------(ini内容）

    '受発注処理 伝票共通
    Public gkinoHTU_USE_JYUNO As Boolean            '受発注:受注No.使用
    ''' <summary>
    ''' Booleans start False, so until the settings are read, every optional feature in this list is
    ''' off and its field or row stays hidden.
    ''' </summary>
    Public gkinoHTU_HISSU_JYUNO As Boolean            '受発注:受注Ｎｏ必須
    Public gkinoHTU_USE_GOTANTOU As Boolean            '受発注:御担当使用
    Public gkinoHTU_USE_CHOKUSOSAKI As Boolean            '受発注:直送先使用
    Public gkinoHTU_USE_CHOKUSOSAKIADR As Boolean            '受発注:直送先住所使用
    Public gkinoHTU_COPY_JYUNOUNYUSAKI As Boolean     'DBG:受発注:受注時納入先コピー使用する・しない
    Public gkinoHTU_USE_TIKU As Boolean            '受発注:地区使用

    'No1115 受発注－移動 修正
    Public gkinoHTU_USE_TEKIYOU As Boolean            '受発注:摘要行使用
    'No1115 受発注－移動 修正

    '受発注: ヘッダー部
    Public gkinoHTU_USE_MEMO As Boolean            '受発注:メモ欄使用
    Public gkinoHTU_PRIORITY_YUKOZAIKO As Boolean
    Public gkinoHTU_USE_NOUKIMEISAI As Boolean        '納期明細使用する・しない'R02対応
    Public gkinoHTU_USE_LASTTANKA As Boolean          'DBG:最終単価くる・こない
    Public gkinoHTU_AUTO_TANKABOX As Boolean          'DBG:単価マスター連動（自動反映・自動反映しない）
    Public gkinoHTU_USE_GENKATOTANKA As Boolean          '原価単価切り替え

    '#4802(追加) 2022/04/26
    Public gkinoHTU_USE_SOKUDEN As Boolean      '即伝


    '仕入処理

    Public gkinoSIR_USE_HTUNO As Boolean            '仕入:発注参照使用
    ''' <summary>
    ''' A 必須 flag is listed next to its 使用 flag (gkinoSIR_USE_HTUNO here). The two are separate
    ''' switches, and each keeps its own value.
    ''' </summary>
    Public gkinoSIR_HISSU_HTUNO As Boolean            '発注参照必須

    '▼R02対応
    Public gkinoSIR_USE_JYUNO As Boolean            '受発注:受注No.使用
    '▲R02対応

    Public gkinoSIR_USE_ZEIDENPYU As Boolean            '仕入:課税仕入使用

    Public gkinoSIR_USE_GOTANTOU As Boolean            '仕入:御担当使用
    Public gkinoSIR_USE_CHOKUSOSAKI As Boolean            '仕入:直送先使用
    Public gkinoSIR_USE_CHOKUSOSAKIADR As Boolean            '仕入:直送先住所使用
    Public gkinoSIR_COPY_JYUNOUNYUSAKI As Boolean     'ＤＢＧ仕入:受注時納入先コピー使用する・しない
    Public gkinoSIR_USE_TIKU As Boolean            '仕入:地区使用

    Public gkinoSIR_USE_TEKIYOU As Boolean            '仕入:摘要行使用

    '仕入: ヘッダー部
    Public gkinoSIR_USE_MEMO As Boolean            '仕入:メモ欄使用
    Public gkinoSIR_AUTO_SYUKKAKBN As Boolean         '出荷区分自動算出
    Public gkinoSIR_PRIORITY_YUKOZAIKO As Boolean     '受発注処理連動在庫量自動反映
    Public gkinoSIR_USE_HTUNOMEISAI As Boolean           '仕入:発注No.明細使用する・しない  #3305'
    Public gkinoSIR_USE_LASTTANKA As Boolean             'DBG:最終単価くる・こない
    Public gkinoSIR_AUTO_TANKABOX As Boolean          'DBG:単価マスター連動（自動反映・自動反映しない）
    Public gkinoSIR_USE_DOJISEI As Boolean                 '同時請求を使用する・しない
    Public gkinoSIR_USE_GENKATOTANKA As Boolean          '原価単価切り替え

    '返品処理(車両請求)
    Public gkinoSHA_USE_TEKIYOU As Boolean                  '車両請求:摘要行使用
    '２００９／０２／２７改訂 ADD ↓↓↓↓↓↓↓↓↓↓↓↓↓
    Public gkinoSHA_DISP_TOUGETUSIHARAI As Boolean   '車両請求:当月車両料主支払額欄表示
    Public gkinoSHA_DISP_SIHARAIYOTEI As Boolean     '車両請求:支払予定額欄表示
    Public gkinoSHA_DISP_KAIKAKEZAN As Boolean       '車両請求:廻掛残欄表示
    '２００９／０２／２７改訂 ADD ↑↑↑↑↑↑↑↑↑↑↑↑↑
    Public gkinoSHA_USE_DOJISOUSAI As Boolean        '同時相殺を使用する・しない#1538追加'

    '見積処理
    Public gkinoMIT_USE_GOTANTOU As Boolean            '見積:御担当使用
    Public gkinoMIT_USE_NOUNYUSAKI As Boolean            '見積:納入先使用
    Public gkinoMIT_USE_NOUNYUSAKIADR As Boolean            '見積:納入先住所使用
    Public gkinoMIT_PRIORITY_YUKOZAIKO As Boolean        '見積:受発注処理連動在庫量自動反映
    Public gkinoMIT_USE_TEKIYOU As Boolean            '#4200 見積:摘要行使用
    '見積:ヘッダー部
    Public gkinoMIT_USE_MEMO As Boolean            '見積:メモ欄使用
    Public gkinoMIT_USE_LASTTANKA As Boolean             'DBG-最終単価くる・こない
    Public gkinoMIT_AUTO_TANKABOX As Boolean          'DBG:単価マスター連動（自動反映・自動反映しない）
    Public gkinoMIT_DISP_ARARI As Boolean           '見積書フッダーに粗利益率表示する・しない
    Public gkinoMIT_USE_SOKUDEN As Boolean      '#4802(追加) 2022/04/26

    '受注処理
    Public gkinoJYU_USE_GOTANTOU As Boolean            '受注:御担当使用
    Public gkinoJYU_USE_NOUNYUSAKI As Boolean            '受注:納入先使用
    Public gkinoJYU_USE_NOUNYUSAKIADR As Boolean            '受注:納入先住所使用
    Public gkinoJYU_COPY_NOUNYUSAKIDOUJIHTU As Boolean  'DBG:納入先コードは仕入先コードと同じにする
    Public gkinoJYU_USE_TIKU As Boolean           '受注:地区使用
    Public gkinoJYU_USE_TOKSKTNO As Boolean          '受注:得意先注番使用
    Public gkinoJYU_USE_TEKIYOU As Boolean            '受注:摘要行使用
    Public gkinoJYU_USE_OKURI As Boolean          '受注:送り状発行
    'Ｒ０２追加対応
    '受注: ヘッダー部-----------------------------------------------------------------------------------
    Public gkinoJYU_USE_MEMO As Boolean            '受注:メモ欄使用
    Public gkinoJYU_PRIORITY_YUKOZAIKO As Boolean     '受発注処理連動在庫量自動反映
    Public gkinoJYU_USE_NOUKIMEISAI As Boolean        '納期明細使用するしない#2840'
    Public gkinoJYU_USE_LASTTANKA As Boolean             'DBG:最終単価くる・こない
    Public gkinoJYU_AUTO_TANKABOX As Boolean          'DBG:単価マスター連動（自動反映・自動反映しない）
    Public gkinoJYU_USE_DOJIHTU As Boolean                 '同時発注を使用する・しない
    Public gkinoJYU_USE_MITGENKA As Boolean           '未確定原価
    Public gkinoJYU_DISP_ARARI As Boolean           '受注書フッダーに粗利益率表示する・しない
    '------------------------------------
    Public gkinoJYU_USE_SOKUDEN As Boolean      '#4802(追加) 2022/04/26

    '売上処理
    Public gkinoURI_USE_JYUNO As Boolean            '売上:受注No.使用
    ''' <summary>
    ''' Paired with gkinoURI_USE_JYUNO in the same way as the 仕入 flags. Both are plain Booleans that
    ''' are read independently.
    ''' </summary>
    Public gkinoURI_HISSU_JYUNO As Boolean            '受注Ｎｏ必須
    Public gkinoURI_USE_ZEIDENPYU As Boolean            '売上:課税売上使用
    Public gkinoURI_USE_GOTANTOU As Boolean            '売上:御担当使用
    Public gkinoURI_USE_NOUNYUSAKI As Boolean            '売上:納入先使用
    Public gkinoURI_USE_NOUNYUSAKIADR As Boolean            '売上:納入先住所使用
    Public gkinoURI_COPY_NOUNYUSAKIDOUJISIR As Boolean   'DBG:売上時納入先コドと仕入先コドを同じにする・しない
    Public gkinoURI_USE_TIKU As Boolean            '売上:地区使用
    Public gkinoURI_USE_TOKSKTNO As Boolean            '売上:得意先注番
    'No1118 売上－請求分離 修正
    Public gkinoURI_USE_TEKIYOU As Boolean            '売上:摘要行使用
    'No1118 売上－請求分離 修正
    'R02 追加（送り状に関する件）
    Public gkinoURI_USE_OKURI As Boolean
    '売上:ヘッダー部
    Public gkinoURI_USE_MEMO As Boolean           '売上:メモ欄使用
    Public gkinoURI_AUTO_SYUKKAKBN As Boolean         '出荷区分自動算出
    Public gkinoURI_PRIORITY_YUKOZAIKO As Boolean     '受発注処理連動在庫量自動反映
    Public gkinoURI_USE_NOUKIMEISAI As Boolean        '納期明細使用するしない#2840'
    Public gkinoURI_USE_JYUNOMEISAI As Boolean           '納期明細使用するしない#2840'r2013/5/9'
    Public gkinoURI_USE_LASTTANKA As Boolean             'DBG:最終単価くる・こない
    Public gkinoURI_AUTO_TANKABOX As Boolean          'DBG:単価マスター連動（自動反映・自動反映しない）
    Public gkinoURI_USE_DOJISIR As Boolean                 '仕入でも使用する・しない#2037'
    ''' <summary>
    ''' This flag and gkinoURI_USE_DOJISIR are separate fields. Setting one does not change the
    ''' other.
    ''' </summary>
    Public gkinoURI_USE_DOJISEI As Boolean             ' gkinoURI_USE_DOJISIR以上に汎用的な項目へ移行する。
    '   汎用(COM01項目　請求→売上計上　売上預り)
                                                 '１．請求データを作成する場合,
                                                 '２．（＝同時請求使用する）
                                                 '２－１．請求データ作成と同時に売上計上を行なうし、
                                                 '      売上預り金計上を行う（チェック H27.12＿014対応
                                                 '２－２．請求データ選択時,請求完了」した伝条を売上仮勘定に移し、
                                                 '       売上は取り消しになり、
                                                 '請求金額を減額する。
                                                 '入金消し込み時に仮勘定が取消しになった請求金額を消し込みのみの時は売上とする。

                                                 '売上処理 販管
    Public gkinoURI_USE_JYUGENKA As Boolean          '受注原価を使用する・しない#3106'
    Public gkinoURI_DISP_ARARI As Boolean  '売上書フッダーに粗利益率表示するしない
    Public gkinoURI_USE_SOKUDEN As Boolean
    Public gkinoURI_USE_SOKUDENOKURI As Boolean

    '検品（売上）
    Public gkinoURI_USE_KENPIN As Boolean      '検品使用 Ver5_0_3

    '入金処理
    Public gkinoNYUKN_USE_TEKIYOU As Boolean           '入金:摘要行使用
    Public gkinoNYUKN_DISP_KAISYUYOTEI As Boolean        '入金:回収予定額欄表示
    Public gkinoNYUKN_DISP_TOUGETUKAISYU As Boolean  '入金:回収額欄表示
    Public gkinoNYUKN_DISP_URIKAKEZAN As Boolean     '入金:売掛残欄表示
    Public gkinoNYUKN_USE_DOJISOUSAI As Boolean        '入金:同時相殺を使用する・しない#1537追加'

    '===========================================================================
    'No.1114 受発注－移動 追加
    '入出庫処理
    Public gkinoNYUSYUKO_USE_TEKIYOU As Boolean            '入出庫:摘要行使用
    Public gkinoNYUSYUKO_USE_JYUNOMEISAI As Boolean           '入出庫:受注No.明細使用
    ''' <summary>
    ''' Unlike the 受発注 and 売上 pairs, this 必須 flag has no matching 使用 flag in this module.
    ''' </summary>
    Public gkinoNYUSYUKO_HISSU_JYUNO As Boolean      '#3274入出庫:受注Ｎｏ必須
    Public gkinoNYUSYUKO_PRIORITY_YUKOZAIKO As Boolean   '入出庫:受発注処理連動在庫量自動反映
    'No.1114 受発注－移動 追加
    '===========================================================================

    '商品 'No1116追加 受発注－生産 追加
    Public gkinoPRD_USE_DOJIHTU As Boolean                  '同時発行

    ''' <summary>
    ''' WINDOWPLACEMENT is passed ByRef so Windows can fill it. Win32 expects its length member to
    ''' be set to the structure's size before GetWindowPlacement or SetWindowPlacement is called.
    ''' Both return 0 on failure.
    ''' </summary>
    Public Declare Function GetWindowPlacement Lib "user32" (ByVal hWnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    Public Declare Function SetWindowPlacement Lib "user32" (ByVal hWnd As IntPtr, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    ''' <summary>
    ''' Returns nonzero on success and 0 on failure.
    ''' </summary>
    Public Declare Function BringWindowToTop Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer
    ''' <summary>
    ''' Windows may refuse to move focus to another window while a different process has it. A 0
    ''' return then means the window stayed behind.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Integer

End Module
