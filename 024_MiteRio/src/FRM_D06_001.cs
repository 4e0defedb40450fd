/*
 * Declares the controls and module-level state of a partial form class that derives from
 * FRM_COM01_001, along with constants, two delegate types, two private events built on them and a
 * Win32 Sleep import. The controls form a key group, a header group split into one panel per input
 * line, an FpSpread sheet with typed editor controls beside it, a totals panel and three
 * BackgroundWorker components. The fields hold the order header twice, under old and new names,
 * plus lookup arrays and lists for combos and tax, records for detail-line input and background
 * job info. Nothing here executes: every member is a field, a constant, a delegate type, an event
 * or the extern Sleep.
 */
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using System.Data.OleDb;
using System.Collections.Generic;

namespace MiteRio
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class FRM_D06_001 : FRM_COM01_001
    {
        #region コントロール
        /// <summary>
        /// Designer-style container; components registered with it as their container are disposed
        /// together when it is disposed.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private Ani_ProgressRev Ani_ProgressRev1;
        private System.Windows.Forms.GroupBox grpKey;
        private System.Windows.Forms.Panel pnlKey;
        private System.Windows.Forms.Label lblMitNo_Title;
        private Ctl_GcColorText txtMitNo;
        private System.Windows.Forms.Label lblToksk_Title;
        private System.Windows.Forms.Label lblZeiKbn_Title;
        private System.Windows.Forms.GroupBox grpHd;
        private Ctl_GcColorText txtTokskCd;
        private System.Windows.Forms.Panel pnlSetumei;
        private System.Windows.Forms.Label lblSetumei;
        private System.Windows.Forms.GroupBox grpBd;
        private System.Windows.Forms.Panel pnlBd_Total;
        private System.Windows.Forms.Label lblArariRitu;
        private System.Windows.Forms.Label lblArariRitu_Title;
        private System.Windows.Forms.Label lblArariGak;
        private System.Windows.Forms.Label lblArariGak_Title;
        private System.Windows.Forms.Label lblInpKinSum;
        private System.Windows.Forms.Label lblInpKinSum_Title;
        private System.Windows.Forms.Label lblZeiSum_Title;
        private Ctl_GcColorNum txtZeiSum;
        private System.Windows.Forms.Label lblGokeiKin;
        private System.Windows.Forms.Label lblGokeiKin_Title;
        /// <summary>
        /// One of three BackgroundWorker components; m_BgKousin and the AfterBgwKousin event are
        /// declared below, and that event's handler type takes an error flag and an error record
        /// rather than returning a value.
        /// </summary>
        private System.ComponentModel.BackgroundWorker bgwKousin;
        private System.Windows.Forms.Label lblMode;
        private System.Windows.Forms.ContextMenuStrip mnuSpd;
        private System.Windows.Forms.ToolStripMenuItem mnuRowIns;
        private System.Windows.Forms.ToolStripMenuItem mnuRowUp;
        private System.Windows.Forms.ToolStripMenuItem mnuRowDown;
        private System.Windows.Forms.ToolStripMenuItem mnuHint;
        private System.Windows.Forms.ToolStripSeparator ToolStripSeparator1;
        private System.Windows.Forms.Panel pnlBd_Spd;
        /// <summary>
        /// Typed input controls for code text, unit, product kind, slip category, date, number and
        /// name; m_curEditor is declared as Control, so it can refer to any one of these whatever
        /// its concrete type.
        /// </summary>
        private Ctl_GcColorText txtEditorStr_Cd;
        private Ctl_GcColorCombo cboEditor_Tani;
        private Ctl_GcColorCombo cboEditor_Hinsyu;
        private Ctl_GcColorCombo cboEditor_Denku;
        private Ctl_GcColorDate txtEditorYmd;
        private Ctl_GcColorNum txtEditorNum;
        private Ctl_GcColorText txtEditorStr_Nm;
        /// <summary>
        /// The spread control and its sheet; with C_SPD_DANSUU_ONELINE set to 2 spread rows per
        /// detail line, ten detail lines take up twenty spread rows.
        /// </summary>
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;
        /// <summary>
        /// Paired by name with m_BgKick_WithWait; bgwKick_NoWait has its own typBgKickInfo in
        /// m_BgKick_NoWait, so each of the two kick workers has a separate state field.
        /// </summary>
        private System.ComponentModel.BackgroundWorker bgwKick_WithWait;
        private Ctl_GcColorText txtJyuNo;
        private System.Windows.Forms.Label lblJyuNo_Title;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton6;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton8;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton7;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton2;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton1;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton9;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton10;
        private GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        private Ctl_GcColorCombo cboTaxProcFl;
        private Ctl_GcColorCombo cboEditor_Kazei;
        private Ctl_GcColorText txtTokskNm2;
        private Ctl_GcColorText txtTokskNm1;
        private System.ComponentModel.BackgroundWorker bgwKick_NoWait;
        private System.Windows.Forms.Button btnEditor;
        private System.Windows.Forms.Label lblGokeiGaika;
        private System.Windows.Forms.Label lblGokeiGaika_Title;
        private System.Windows.Forms.ToolStripMenuItem mnuMultiRowIns;
        private System.Windows.Forms.ToolStripMenuItem mnuAllRowDel;
        private System.Windows.Forms.Panel pnlSokuden;
        private Ctl_ColorCheck chkSokuden_Jyu;
        private System.Windows.Forms.ToolStripMenuItem mnuAnotherDenMeisaiCopy;
        private System.Windows.Forms.Label lblDenpyoInfo;
        private System.Windows.Forms.Label lblDenpyoSyu;
        private Ctl_GcColorCombo cboEditor_Syukka;
        private System.Windows.Forms.Panel pnlHd;
        private System.Windows.Forms.Panel pnlHdLine_11;
        private System.Windows.Forms.LinkLabel lblFilePath;
        private System.Windows.Forms.Button btnFileClear;
        private System.Windows.Forms.Button btnFileSansyo;
        private System.Windows.Forms.Label lblFilePath_Title;
        private System.Windows.Forms.Panel pnlHdLine_10;
        private System.Windows.Forms.Label lblMemo;
        private System.Windows.Forms.Label lblTekiyou_Title;
        private Ctl_GcColorText txtTekiCd;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton5;
        private System.Windows.Forms.Button btnMemo;
        private Ctl_GcColorText txtTekiNm1;
        private Ctl_GcColorText txtTekiNm2;
        private System.Windows.Forms.Panel pnlHdLine_9;
        private System.Windows.Forms.Label lblVessel;
        private System.Windows.Forms.Label lblShipVia_Title;
        private System.Windows.Forms.Label lblShipVia;
        private System.Windows.Forms.Label Label2;
        private System.Windows.Forms.Button btnVessel;
        private System.Windows.Forms.Label lblTuka_Title;
        private System.Windows.Forms.Button btnShipVia;
        private Ctl_GcColorCombo cboVesselNameTitle;
        private System.Windows.Forms.Label lblRate_Tani;
        private Ctl_GcColorCombo cboTuka;
        private Ctl_GcColorNum txtRate;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton11;
        private System.Windows.Forms.Label lblRate_Title;
        private System.Windows.Forms.Panel pnlHdLine_8;
        private Ctl_GcColorText txtKenmei;
        private System.Windows.Forms.Label lblKenmei_Title;
        private Ctl_GcColorText txtTokskTno;
        private System.Windows.Forms.Label lblTokskTno_Title;
        private System.Windows.Forms.Panel pnlHdLine_7;
        private System.Windows.Forms.Label lblGenkakeFl_Title;
        private System.Windows.Forms.Panel pnlGenkakeFl;
        private Ctl_ColorRadio radGenkakeFl_Cash;
        private Ctl_ColorRadio radGenkakeFl_Kake;
        private System.Windows.Forms.Label lblBusyo_Title;
        private System.Windows.Forms.Label lblTiku_Title;
        private Ctl_GcColorText txtBusyoCd;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton12;
        private Ctl_GcCdBox txtTikuCd;
        private System.Windows.Forms.Label lblTikuNm;
        private Ctl_GcColorText txtBusyoNm;
        private System.Windows.Forms.Panel pnlHdLine_6;
        private System.Windows.Forms.Label lblNounyuGotantou_Sama;
        private Ctl_GcColorText txtAdr3;
        private Ctl_GcColorText txtNounyuGotantou;
        private Ctl_GcColorText txtAdr4;
        private System.Windows.Forms.Label lblNounyuGotantou_Title;
        private System.Windows.Forms.Panel pnlHdLine_5;
        private System.Windows.Forms.Label lblAdr_Title;
        private Ctl_GcColorText txtAdr1;
        private Ctl_GcColorText txtAdr2;
        private Ctl_GcColorText txtPostNo;
        private System.Windows.Forms.Panel pnlHdLine_4;
        private Ctl_GcColorText txtFaxNo;
        private Ctl_GcColorText txtNounyuNm2;
        private System.Windows.Forms.Label lblNounyu_Title;
        private Ctl_GcColorText txtTelNo;
        private Ctl_GcColorText txtNounyuNm1;
        private Ctl_GcColorText txtNounyuCd;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton4;
        private System.Windows.Forms.Label lblTelFaxNo_Title;
        private System.Windows.Forms.Panel pnlHdLine_3;
        private System.Windows.Forms.Label lblGotantou_Sama;
        private System.Windows.Forms.Label lblJigyouRm;
        private System.Windows.Forms.Label lblTanto_Title;
        private Ctl_GcColorText txtGotantou;
        private System.Windows.Forms.Label lblJigyou_Title;
        private System.Windows.Forms.Label lblTanRm;
        private System.Windows.Forms.Label lblGotantou_Title;
        private Ctl_GcColorText txtTanCd;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton3;
        private System.Windows.Forms.Panel pnlHdLine_2;
        private Ctl_GcColorDate txtNoukiYmd;
        private System.Windows.Forms.Label lblJyuYmd_Title;
        private System.Windows.Forms.Label lblNoukiYmd_Title;
        private Ctl_GcColorDate txtDenYmd;
        private System.Windows.Forms.Panel pnlHdLine_1;
        private System.Windows.Forms.Label lblApprovalFl_Nm;
        private System.Windows.Forms.Panel pnlApprove;
        private Ctl_ColorRadio radApproval_Back;
        private Ctl_ColorRadio radApproval_Save;
        private Ctl_ColorRadio radApproval_Approve;
        private Ctl_ColorRadio radApproval_Request;
        private System.Windows.Forms.Label Label1;
        private System.Windows.Forms.CheckBox chkDenchoUpload;
        #endregion コントロール

        #region 構造体
        #endregion 構造体

        #region 構造体(保存用)
        /// <summary>
        /// The only field in the structures-for-saving region; the plain structures region above it
        /// declares nothing.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        #endregion 構造体(保存用)

        #region モジュール変数

        // 画面名
        private const string C_GAMEN_NAME = "受注入力";

        // グループボックスの高さ（挨拶行ナシ）
        private const int C_HD_PANEL_HEIGHT = 21;
        // 1行分の明細を表すスプレッド行数
        private const int C_SPD_DANSUU_ONELINE = 2;

        // 伝票消費税行の品名
        private const string C_URI_DENPYOUZEI_HINMEI = "消費税";

        // 連携先プログラムのIDと実行ファイル名
        private const string C_TOKMST_PGID = "M32";
        /// <summary>
        /// Each program ID constant is followed by its executable name, and in every pair the file
        /// name is FkHb_ plus the ID plus .exe; for example, M32 gives FkHb_M32.exe and DL42 gives
        /// FkHb_DL42.exe.
        /// </summary>
        private const string C_TOKMST_EXENAME = "FkHb_M32.exe";
        private const string C_HINMST_PGID = "M52";
        private const string C_HINMST_EXENAME = "FkHb_M52.exe";
        private const string C_HTUINP_PGID = "D21";
        private const string C_HTUINP_EXENAME = "FkHb_D21.exe";
        private const string C_GAILST_JYU_PGID = "DL42";
        private const string C_GAILST_JYU_EXENAME = "FkHb_DL42.exe";
        private const string C_MITDSP_PGID = "D01S";
        /// <summary>
        /// C_MITSP_EXENAME and C_SIRSP_EXENAME leave out the D that their partners C_MITDSP_PGID
        /// and C_SIRDSP_PGID have, so a search on one prefix does not find the other.
        /// </summary>
        private const string C_MITSP_EXENAME = "FkHb_D01S.exe";
        private const string C_SIRDSP_PGID = "D31S";
        private const string C_SIRSP_EXENAME = "FkHb_D31S.exe";
        private const string C_PRDDSP_PGID = "D61S";
        private const string C_PRDDSP_EXENAME = "FkHb_D61S.exe";
        private const string C_JYULST_PGID = "DL02";
        private const string C_JYULST_EXENAME = "FkHb_DL02.exe";

        // 有無の表示文字
        private const string C_UMU_TXT_ARI = "有";
        private const string C_UMU_TXT_NASI = "";

        // スプレッドのスタイル名
        private const string C_STYLENAME_CHK = "styChk";
        /// <summary>
        /// Every style name in this group is distinct; C_STYLENAME_INTEGER holds styNum, so that
        /// constant's name and its value share no word.
        /// </summary>
        private const string C_STYLENAME_TEXT = "styText";
        private const string C_STYLENAME_TEXT_MID = "styTextMid";
        private const string C_STYLENAME_TEXT_RIGHT = "styTextRight";
        private const string C_STYLENAME_YMD = "styYmd";
        private const string C_STYLENAME_KIN = "styKin";
        private const string C_STYLENAME_INTEGER = "styNum";
        private const string C_STYLENAME_SUR = "stySur";
        private const string C_STYLENAME_JUR = "styJur";
        private const string C_STYLENAME_TANKA = "styTanka";
        private const string C_STYLENAME_GAI_TANKA = "styGaiTanka";
        private const string C_STYLENAME_GAI_KIN = "styGaiKin";
        private const string C_STYLENAME_GEN_TANKA = "styGenTanka";
        private const string C_STYLENAME_GENKA = "styGenka";

        // デフォルトのスプレッド列幅保存フラグ
        private bool m_saveSpdWidth;

        // コントロールの値・状態一時退避用変数
        private int m_curRow;
        /// <summary>
        /// The row and column are plain ints whose default of 0 is also a valid first row or
        /// column, so a value of 0 looks the same as a position that was never stored.
        /// </summary>
        private int m_curCol;
        /// <summary>
        /// Typed as the Control base class so it can hold whichever editor control is current, from
        /// the text boxes to the combos and date or number editors.
        /// </summary>
        private Control m_curEditor;
        private bool m_SpdMouseDownFlg;

        private MyMode m_Mode;                      // 入力モード
        private bool m_bCopyAddExMode;              // 他伝票明細コピー時の追加入力モード
        private typKengen m_Kengen;                 // 権限
        private typGamenKyoka m_GamenKyoka;         // 画面許可情報
        private bool m_bAutoDenpyoBox;

        private typTarget m_Target;                 // 引き渡しデータ
        private int m_Yobidasimoto_Handle;          // 自分の呼び出し元フォームのウィンドウハンドル

        /// <summary>
        /// Two independent skip flags, both false by default as bool fields: one for the
        /// cash/credit choice and one for the approval state.
        /// </summary>
        private bool m_IsSkip_GenkakeFl;            // 現金掛区分Skipフラグ
        private bool m_IsSkip_ApprovalState;        // 承認状態Skipフラグ

        // 画面許可の各データ区分値
        private int m_nKyokaKbn_TokMst;
        /// <summary>
        /// Together with m_nKyokaKbn_TokMst just above, this group holds one permission category
        /// value per linked program: eight fields that match the eight program ID constants, TokMst
        /// through JyuLst, in the same order.
        /// </summary>
        private int m_nKyokaKbn_HinMst;
        private int m_nKyokaKbn_HtuInp;
        private int m_nKyokaKbn_GaiLstJyu;
        private int m_nKyokaKbn_MitDsp;
        private int m_nKyokaKbn_SirDsp;
        private int m_nKyokaKbn_PrdDsp;
        private int m_nKyokaKbn_JyuLst;

        // データクラス
        private CLS_D06_Jyu m_clsJyu;
        private CLS_D01_Mit m_clsMit;
        private CLS_M32_Toksk m_clsToksk;

        // 受注伝票データ構造体
        private CLS_D06_Jyu.gtypJyuHd m_JyuOld;
        /// <summary>
        /// Two headers of the same type, named for the state before editing and the state after it.
        /// </summary>
        private CLS_D06_Jyu.gtypJyuHd m_JyuNew;

        private CLS_M32_Toksk.gtypToksk m_Toksk;            // 得意先情報データ構造体
        /// <summary>
        /// Same type as m_Toksk, so the customer and the billing party are held as two separate
        /// values.
        /// </summary>
        private CLS_M32_Toksk.gtypToksk m_Seqsk;            // 請求先情報データ構造体

        /// <summary>
        /// Tax categories come from two sources: this MDL_FK14 array, and m_KazeiUri of type
        /// FK07.gtypFK07Kazei for sales use; their element types differ, so one array cannot stand
        /// in for the other.
        /// </summary>
        private MDL_FK14.gtypFK14Kazei[] m_KazeiAll;    // 課税区分情報配列
        private List<MDL_FK25.gtypFK25Tuka> m_TukaLst;  // 通貨情報リスト
        /// <summary>
        /// Per its comment, the position of the yen entry in m_TukaLst; as an int it starts at 0,
        /// which already names the first entry, so it only has meaning against the list's current
        /// order.
        /// </summary>
        private int m_nTukaIdx_Jpy;                     // 日本円のインデックス

        // コンボボックスの設定に必要
        private FK01.typSaiban m_Saiban;                // 採番ユーティリティ構造体
        /// <summary>
        /// m_Tanto and m_InpMan share FK02.gtypTanto_Rec, one for the staff member and one for the
        /// person entering data, so the two records can hold different people.
        /// </summary>
        private FK02.gtypTanto_Rec m_Tanto;             // 担当者情報

        private FK02.gtypTanto_Rec m_InpMan;            // 入力者担当者情報
        private FK07.gtypFK07Denku[] m_DenkuJyu;        // 受注用伝区情報配列
        /// <summary>
        /// Index into m_DenkuJyu for the initial selection; it depends on the order of that array's
        /// elements.
        /// </summary>
        private int m_nInitDenkuIdx;                    // 初期表示用受注用伝区インデックス
        private FK07.gtypFK07Hinsyu[] m_Hinsyu;         // 品種情報配列
        private FK07.gtypFK07Tani[] m_Tani;             // 単位情報配列
        private FK07.gtypFK07Kazei[] m_KazeiUri;        // 売上用課税区分情報配列

        // 明細入力用の品目・倉庫・仕入先情報保持
        private FK02.gtypHin_Rec m_MeisaiInput_Hin;         // 商品品目情報
        /// <summary>
        /// With m_MeisaiInput_Hin above, these are three holders for the item, warehouse and
        /// supplier used during detail input, each of a different type: FK02.gtypHin_Rec,
        /// FK13.gtypFK13SelData and FK02.gtypSirsk_Rec.
        /// </summary>
        private FK13.gtypFK13SelData m_MeisaiInput_Souko;   // 倉庫情報
        private FK02.gtypSirsk_Rec m_MeisaiInput_Sirsk;     // 仕入先情報

        private typPreVal m_PreVal;                     // 変更前の退避

        /// <summary>
        /// Tax lines captured at load time as CLS_D06_Jyu.gtypJyuBd detail records;
        /// C_URI_DENPYOUZEI_HINMEI above gives the item name used for such a slip tax line.
        /// </summary>
        private List<CLS_D06_Jyu.gtypJyuBd> m_TaxLineOldData;   // 変更前(Load時)消費税行情報

        // 明細の合計情報
        private typBdTotal m_BdTotal;

        // 承認情報
        private typApprove m_ApploverInfo;

        /// <summary>
        /// 受注明細別出荷済数
        /// </summary>
        private List<typSyukkaByJMeiSeq> m_SyukkaByJMeiSeq;

        /// <summary>
        /// 在庫割当数
        /// </summary>
        private List<typZaiWari> m_ZaiWari;

        /// <summary>在庫数スプレッドの表示形式</summary>
        private string m_sZaikoSurFormat;

        /// <summary>即伝区分</summary>
        private enmSokudenType m_nSokudenType;

        /// <summary>同時発注を行うかどうか</summary>
        private bool m_bLetDoujiHtu;

        #region バックグラウンド処理用

        /// <summary>バックグラウンド更新情報</summary>
        private typBgKousinInfo m_BgKousin;

        /// <summary>バックグラウンド表示情報(通常)</summary>
        private typBgKickInfo m_BgKick_WithWait;

        /// <summary>バックグラウンド表示情報(WaitDialogなし)</summary>
        private typBgKickInfo m_BgKick_NoWait;
        #endregion バックグラウンド処理用

        /// <summary>基準日</summary>
        private typKjnDate m_KjnDate;

        /// <summary>消費税の品種コード</summary>
        private string m_sHinSyuCd_Zei;

        /// <summary>初期事業コード</summary>
        private string m_sKnskInitJigyouCd;

        /// <summary>売上単価取得の引数</summary>
        private FK08.gtypFK08UriTnkArg m_FK08UriTnkArg;

        /// <summary>在庫チェック実施済フラグ</summary>
        private typZaikoChecked[] m_ZaikoChecked;

        /// <summary>関連データの存在有無</summary>
        private typKanrenExist m_KanrenExist;

        /// <summary>同時発注指示</summary>
        private typDoujiHtuSiji[] m_DoujiHtuSiji;

        // -------------------------------
        // サイズ変更関係

        /// <summary>ヘッダGb高さ</summary>
        private int m_grpHdHeight;

        // -------------------------------

        private bool m_WRFileChangeFl; // ファイルパス変更時処理フラグ

        /// <summary>ファイルクリアボタン押下フラグ</summary>
        private bool m_WRFileClearFl;

        #endregion モジュール変数

        #region デリゲート
        /// <summary>
        /// Handler signatures for the two events below: one receives an FK006.enmErr_Flg and a
        /// SpdComm2.typCmnErr, the other a single string named dataOut.
        /// </summary>
        delegate void AfterBgwKousinEventHandler(FK006.enmErr_Flg err_Flg, SpdComm2.typCmnErr err);
        delegate void AfterBgwKickEventHandler(string dataOut);

        /// <summary>
        /// Field-like private events: only this class can raise them, and each stays null until a
        /// handler is added, so raising one without a subscriber needs a null check to avoid a
        /// NullReferenceException.
        /// </summary>
        private event AfterBgwKousinEventHandler AfterBgwKousin;
        private event AfterBgwKickEventHandler AfterBgwKick;

        // API
        [System.Runtime.InteropServices.DllImport("kernel32", EntryPoint = "Sleep", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        private static extern void Sleep(int dwMilliseconds);
        #endregion デリゲート
    }
}
