/*
 * Edits the company-wide operation settings, which are the C15_UNYO rows whose PG_ID and TAN_CD
 * are empty. The constructor maps panel controls to setting keys in m_ctlKeys, and maps each combo
 * item to the integer it stores in m_cboVals, then calls FncHyoji. FncHyoji refreshes the FK01
 * settings, loads the rows into m_rows, fills the grid and every mapped control, and remembers the
 * values it showed. F5 runs FncKousin, which collects the grid and panel values that differ from
 * those shown, writes them in one transaction and reloads. A key without a row is shown with the
 * value held in FK01's matching public static field.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using System.Windows.Forms;

namespace MiteRio
{
	//********************************************************************************
	//*  クラス名 : FRM_C15_001
	//*  処理     : 運用設定
	//*             会社共通の運用設定（C15_UNYO の PG_ID・TAN_CD が '' の行）のうち、
	//*             一覧と各パネルが名前を持つキーを表示し、F5 更新で変えた値を書き込む。
	//*             一覧のキーは FK01_GetUnyoInfoComm が読むもの（FK01 に guny/gKeta/gstr+キー の変数があるもの）を出す
	//********************************************************************************
	public partial class FRM_C15_001 : FRM_COM01_001
	{
		#region コントロール

		private System.ComponentModel.BackgroundWorker bgWorkerHyoji;
		private Ani_ProgressRev Ani_ProgressRev1;
		private System.ComponentModel.BackgroundWorker bgWorkerKousin;
		private System.Windows.Forms.Panel pnlSentaku;
		private System.Windows.Forms.RadioButton RadioButton3;
		private System.Windows.Forms.RadioButton RadioButton4;
		private System.Windows.Forms.RadioButton RadioButton2;
		private FarPoint.Win.Spread.FpSpread FpSpread1;
		private FarPoint.Win.Spread.SheetView SheetView1;
		private System.Windows.Forms.RadioButton RadioButton1;
		private Ctl_GcColorText txtDummy;
		/// <summary>
		/// FncHyoji adds no rows to this grid; it reads the Key cell of each existing row.
		/// </summary>
		private FarPoint.Win.Spread.FpSpread spdMain;
		private FarPoint.Win.Spread.SheetView spdMain_Sheet1;
		private Ctl_GcColorDate txtItiranDate;
		private Ctl_GcColorCombo cboItiranCombo;
		private Ctl_GcColorText txtItiranStr;
		private Ctl_GcColorNum txtItiranNum;
		private System.Windows.Forms.Panel pnlDefault;
		private Ctl_GcCdBox txtItiranMstCd;
		private System.Windows.Forms.Panel pnlKaikei;
		private System.Windows.Forms.GroupBox grpBugyo;
		private System.Windows.Forms.Panel pnlBugyo21;
		private System.Windows.Forms.Label lblTitleBUGYO_21_WAREKI_HOSEI;
		private System.Windows.Forms.Label lblBUGYO_21_WAREKI_HOSEI;
		private Ctl_GcColorNum txtBUGYO_21_WAREKI_HOSEI;
		private GrapeCity.Win.Editors.SpinButton SpinButton1;
		private System.Windows.Forms.Panel pnlBugyoI;
		private System.Windows.Forms.Label lblTitleBUGYO_I_KETA_KMK_CD;
		private Ctl_GcColorNum txtBUGYO_I_KETA_DENNO;
		private GrapeCity.Win.Editors.SpinButton SpinButton6;
		private System.Windows.Forms.Label lblBUGYO_I_KETA_DENNO;
		private System.Windows.Forms.Label lblBUGYO_I_KETA_KMK_CD;
		private System.Windows.Forms.Label lblTitleBUGYO_I_KETA_DENNO;
		private Ctl_GcColorNum txtBUGYO_I_KETA_KMK_CD;
		private GrapeCity.Win.Editors.SpinButton SpinButton2;
		private Ctl_GcColorNum txtBUGYO_I_KETA_TORSK_CD;
		private GrapeCity.Win.Editors.SpinButton SpinButton5;
		private System.Windows.Forms.Label lblTitleBUGYO_I_KETA_HJO_CD;
		private System.Windows.Forms.Label lblBUGYO_I_KETA_TORSK_CD;
		private System.Windows.Forms.Label lblBUGYO_I_KETA_HJO_CD;
		private System.Windows.Forms.Label lblTitleBUGYO_I_KETA_TORSK_CD;
		private Ctl_GcColorNum txtBUGYO_I_KETA_HJO_CD;
		private GrapeCity.Win.Editors.SpinButton SpinButton3;
		private Ctl_GcColorNum txtBUGYO_I_KETA_BMN_CD;
		private GrapeCity.Win.Editors.SpinButton SpinButton4;
		private System.Windows.Forms.Label lblTitleBUGYO_I_KETA_BMN_CD;
		private System.Windows.Forms.Label lblBUGYO_I_KETA_BMN_CD;
		private System.Windows.Forms.Panel Panel1;
		private System.Windows.Forms.Label lblTitleKAIKEI_SOFT;
		private Ctl_GcColorCombo cboKAIKEI_SOFT;
		private System.Windows.Forms.Label lblTitleTENKIKYOKA_KBN;
		private System.Windows.Forms.Label lblKAIKEI_SOFT;
		private System.Windows.Forms.Label lblTitleAKAKUROTENKI_KBN;
		private System.Windows.Forms.Label lblSIWAKE_BMN;
		private Ctl_GcColorCombo cboTENKIKYOKA_KBN;
		private System.Windows.Forms.Label lblAKAKUROTENKI_KBN;
		private System.Windows.Forms.Label lblTitleSIWAKE_BMN;
		private System.Windows.Forms.Label lblTENKIKYOKA_KBN;
		private Ctl_GcColorCombo cboAKAKUROTENKI_KBN;
		private Ctl_GcColorCombo cboSIWAKE_BMN;
		private FarPoint.Win.Spread.FpSpread spdHyoji;
		private FarPoint.Win.Spread.SheetView spdHyoji_Sheet1;
		private System.Windows.Forms.Panel pnlHyoji;
		private System.Windows.Forms.Label Label27;
		private System.Windows.Forms.Label lblWEB_REPORT_OP_DBUserNm;
		private Ctl_GcColorText txtWEB_REPORT_OP_DBUserNm;
		private System.Windows.Forms.Label lblTitleWEB_REPORT_OP_DBUserNm;
		private System.Windows.Forms.Label lblWEB_REPORT_OP_DBNm;
		private Ctl_GcColorText txtWEB_REPORT_OP_DBNm;
		private System.Windows.Forms.Label lblTitleWEB_REPORT_OP_DBNm;
		private System.Windows.Forms.Label lblWEB_REPORT_OP_ServerNm;
		private Ctl_GcColorText txtWEB_REPORT_OP_ServerNm;
		private System.Windows.Forms.Label lblTitleWEB_REPORT_OP_ServerNm;
		private System.Windows.Forms.Label lblWEB_REPORT_OP_KeiyakuId;
		private Ctl_GcColorText txtWEB_REPORT_OP_KeiyakuId;
		private System.Windows.Forms.Label lblTitleWEB_REPORT_OP_KeiyakuId;
		private System.Windows.Forms.Label lblWEB_REPORT_OPTION;
		private Ctl_GcColorCombo cboWEB_REPORT_OPTION;
		private System.Windows.Forms.Label lblTitleWEB_REPORT_OPTION;
		private System.Windows.Forms.Label lblOpelogSaveMo;
		private System.Windows.Forms.Label Label6;
		private Ctl_GcColorText txtOpelogSaveMo;
		private System.Windows.Forms.Label lblTitleOpelogSaveMo;
		private System.Windows.Forms.LinkLabel lblFAQ_Url;
		private Ctl_GcColorText txtFAQ_UserId;
		private Ctl_GcColorText txtFAQ_VerNo;
		private System.Windows.Forms.Label lblSYOUNIN_OPTION;
		private System.Windows.Forms.Label Label3;
		private System.Windows.Forms.Label Label12;
		private System.Windows.Forms.Label lblGAIKOKU_RIYO;
		private System.Windows.Forms.Label lblTEIKI_URI_OPTION;
		private System.Windows.Forms.Label lblFB_HIKI_NYUKIN_OPTION;
		private System.Windows.Forms.Label lblBTOB_OPTION;
		private System.Windows.Forms.Label lblMIHARAI_OPTION;
		private Ctl_GcColorCombo cboGAIKOKU_RIYO;
		private Ctl_GcColorCombo cboTEIKI_URI_OPTION;
		private Ctl_GcColorCombo cboFB_HIKI_NYUKIN_OPTION;
		private Ctl_GcColorCombo cboBTOB_OPTION;
		private Ctl_GcColorCombo cboMIHARAI_OPTION;
		private System.Windows.Forms.Label lblTitleGAIKOKU_RIYO;
		private System.Windows.Forms.Label lblTitleFAQ_UserId;
		private System.Windows.Forms.Label lblTitleFAQ_Url;
		private System.Windows.Forms.Label lblTitleFAQ_VerNo;
		private System.Windows.Forms.Label lblTitleTEIKI_URI_OPTION;
		private System.Windows.Forms.Label lblTitleFB_HIKI_NYUKIN_OPTION;
		private System.Windows.Forms.Label lblTitleBTOB_OPTION;
		private System.Windows.Forms.Label lblTitleMIHARAI_OPTION;
		private Ctl_GcColorCombo cboSYOUNIN_OPTION;
		private System.Windows.Forms.Label lblTitleSYOUNIN_OPTION;
		private System.Windows.Forms.Panel pnlSetumei;
		private System.Windows.Forms.Label lblSetumei;
		private GrapeCity.Win.Editors.GcShortcut GcShortcut1;
		private System.Windows.Forms.Panel pnlSonota;
		private System.Windows.Forms.GroupBox GroupBox3;
		private System.Windows.Forms.Label Label10;
		private System.Windows.Forms.Label Label11;
		private Ctl_ColorCheck chkNykNebiDenku_Siyo_2;
		private System.Windows.Forms.Label Label7;
		private Ctl_ColorCheck chkNykNebiDenku_Siyo_1;
		private Ctl_GcColorText txtNykNebiDenku_Rm_2;
		private System.Windows.Forms.Label Label5;
		private Ctl_GcColorText txtNykNebiDenku_Rm_1;
		private System.Windows.Forms.GroupBox GroupBox1;
		private Ctl_ColorCheck chkNykFuriDenku_Siyo_2;
		private System.Windows.Forms.Label Label4;
		private System.Windows.Forms.Label Label9;
		private System.Windows.Forms.Label Label8;
		private Ctl_GcColorText txtNykFuriDenku_Rm_2;
		private Ctl_ColorCheck chkNykFuriDenku_Siyo_1;
		private System.Windows.Forms.Label Label1;
		private Ctl_GcColorText txtNykFuriDenku_Rm_1;
		private System.Windows.Forms.Label Label2;

		#endregion

		// 一覧の列
		private enum enmCol { Key = 0, KeyNm, ValOrg, Val, ValChg, Setumei, HenkoOk, HyojiOk }

		// パネルのコントロールと運用設定キー
		private readonly Dictionary<Control, string> m_ctlKeys = new Dictionary<Control, string>();
		// コンボの選択肢の値（項目の並び順）
		private readonly Dictionary<Ctl_GcColorCombo, int[]> m_cboVals = new Dictionary<Ctl_GcColorCombo, int[]>();
		// 読み込んだ行（キー → 行）と、画面に出した値（キー → 値）
		private Dictionary<string, DataRow> m_rows = new Dictionary<string, DataRow>();
		/// <summary>
		/// Holds the CtlVal of each panel control right after loading, by setting key, so FncKousin
		/// can detect panel changes by string comparison.
		/// </summary>
		private readonly Dictionary<string, string> m_orgVals = new Dictionary<string, string>();

		/// <summary>
		/// Registers keys, sets up the grid and the panels, then loads. If loading fails, the
		/// message is shown and DialogResult is set to Abort.
		/// </summary>
		public FRM_C15_001()
		{
			InitializeComponent();
			// プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
			this.Load += (s, e) => { IntPtr h = this.Handle; string msg = ""; FK01.FK01_UpdateActivePG(FK01.gstrPgID, ref h, ref msg); };

			// 会計連動ソフト（FKDef.genmKaikeiSoft）
			foreach (string strNm in new string[] { "なし", "弥生", "勘定奉行", "奉行i", "大臣" })
			{
				// Item order defines each item's index, and the next line gives each index its
				// stored value. For example, index 2 (勘定奉行) stores genmKaikeiSoft.Bugyo as an int.
				this.cboKAIKEI_SOFT.Items.Add(new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem(strNm)));
			}
			// This mapping must be added before AddKey for the same combo. AddKey then skips its
			// default mapping, whereas adding this afterwards would throw, because the key would
			// already exist.
			m_cboVals.Add(this.cboKAIKEI_SOFT, new int[] { (int)FKDef.genmKaikeiSoft.Nasi, (int)FKDef.genmKaikeiSoft.Yayoi, (int)FKDef.genmKaikeiSoft.Bugyo, (int)FKDef.genmKaikeiSoft.Bugyo_i, (int)FKDef.genmKaikeiSoft.Daijin });
			AddKey(this.cboKAIKEI_SOFT, "KAIKEI_SOFT");
			// しない(0)／する(1)
			AddKey(this.cboSIWAKE_BMN, "SIWAKE_BMN");
			AddKey(this.cboTENKIKYOKA_KBN, "TENKIKYOKA_KBN");
			AddKey(this.cboAKAKUROTENKI_KBN, "AKAKUROTENKI_KBN");
			AddKey(this.cboSYOUNIN_OPTION, "SYOUNIN_OPTION");
			AddKey(this.cboMIHARAI_OPTION, "MIHARAI_OPTION");
			AddKey(this.cboBTOB_OPTION, "BTOB_OPTION");
			AddKey(this.cboFB_HIKI_NYUKIN_OPTION, "FB_HIKI_NYUKIN_OPTION");
			AddKey(this.cboTEIKI_URI_OPTION, "TEIKI_URI_OPTION");
			AddKey(this.cboGAIKOKU_RIYO, "GAIKOKU_RIYO");
			AddKey(this.cboWEB_REPORT_OPTION, "WEB_REPORT_OPTION");
			// 奉行の桁数など
			AddKey(this.txtBUGYO_21_WAREKI_HOSEI, "BUGYO_21_WAREKI_HOSEI");
			AddKey(this.txtBUGYO_I_KETA_KMK_CD, "BUGYO_I_KETA_KMK_CD");
			AddKey(this.txtBUGYO_I_KETA_HJO_CD, "BUGYO_I_KETA_HJO_CD");
			AddKey(this.txtBUGYO_I_KETA_BMN_CD, "BUGYO_I_KETA_BMN_CD");
			AddKey(this.txtBUGYO_I_KETA_TORSK_CD, "BUGYO_I_KETA_TORSK_CD");
			// The key need not match the control name: BUGYO_I_KETA_DEN_NO is written from
			// txtBUGYO_I_KETA_DENNO.
			AddKey(this.txtBUGYO_I_KETA_DENNO, "BUGYO_I_KETA_DEN_NO");
			// メニューが読むもの（操作ログの保持月数、FAQ）
			AddKey(this.txtOpelogSaveMo, "OPELOG_SAVE_MO");
			// Text controls hold the setting as trimmed text.
			AddKey(this.txtFAQ_VerNo, "FAQ_VerNo");
			AddKey(this.txtFAQ_UserId, "FAQ_UserId");

			// 一覧：キー・項目名・説明は変更不可、非表示の列は出さない
			this.spdMain_Sheet1.Columns[(int)enmCol.Key].Locked = true;
			this.spdMain_Sheet1.Columns[(int)enmCol.KeyNm].Locked = true;
			this.spdMain_Sheet1.Columns[(int)enmCol.Setumei].Locked = true;
			// ValOrg, ValChg, HenkoOk and HyojiOk stay in hidden columns, so each row carries its
			// loaded value and flags.
			foreach (enmCol col in new enmCol[] { enmCol.ValOrg, enmCol.ValChg, enmCol.HenkoOk, enmCol.HyojiOk })
			{
				this.spdMain_Sheet1.Columns[(int)col].Visible = false;
			}
			// 設定値は一覧のセルで入力する（セル用の入力コントロールは使わない）
			foreach (Control ctl in new Control[] { this.txtItiranDate, this.cboItiranCombo, this.txtItiranStr, this.txtItiranNum, this.txtItiranMstCd, this.txtDummy })
			{
				ctl.Visible = false;
			}

			// 表示するパネルの切替
			foreach (RadioButton rdo in new RadioButton[] { this.RadioButton1, this.RadioButton2, this.RadioButton3, this.RadioButton4 })
			{
				// A change fires for both the unchecked and the newly checked button. ShowPanel
				// handles either case, because it reads all four buttons.
				rdo.CheckedChanged += (s, e) => ShowPanel();
			}
			this.RadioButton1.Checked = true;
			// Also called directly, because setting Checked fires no event when RadioButton1 is
			// already checked.
			ShowPanel();

			SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse);
			foreach (SyoriBtnIdxCom idx in new SyoriBtnIdxCom[] { SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11 })
			{
				SyoriBtnChg(idx, SyoriBtnState.OutOfUse);
			}

			string strMsg = "";
			// Loading runs last, after every key and combo mapping exists, because FncHyoji fills
			// only registered controls.
			if (FncHyoji(ref strMsg) != 0)
			{
				MessageBox.Show(strMsg, MDL_C15_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				this.DialogResult = DialogResult.Abort;
			}
		}

		/// <summary>
		/// Dictionary.Add throws when the same control is registered twice. A combo without an
		/// explicit mapping gets the two-item default here.
		/// </summary>
		private void AddKey(Control PI_Ctl, string PI_Key)
		{
			m_ctlKeys.Add(PI_Ctl, PI_Key);
			if (PI_Ctl is Ctl_GcColorCombo && !m_cboVals.ContainsKey((Ctl_GcColorCombo)PI_Ctl))
			{
				m_cboVals.Add((Ctl_GcColorCombo)PI_Ctl, new int[] { 0, 1 });
			}
		}

		// 選ばれたラジオボタンのパネルだけを出す
		private void ShowPanel()
		{
			// Panels and radio buttons pair by position, so the two arrays must stay in the same
			// order. All panels fill the same area, and only the checked one is visible and
			// brought to the front.
			Panel[] pnls = { this.pnlDefault, this.pnlKaikei, this.pnlHyoji, this.pnlSonota };
			RadioButton[] rdos = { this.RadioButton1, this.RadioButton2, this.RadioButton3, this.RadioButton4 };
			for (int i = 0; i < pnls.Length; i++)
			{
				pnls[i].Dock = DockStyle.Fill;
				pnls[i].Visible = rdos[i].Checked;
				if (rdos[i].Checked) pnls[i].BringToFront();
			}
			this.spdMain.Dock = DockStyle.Fill;
		}

		// FK01_GetUnyoInfoComm がキーの値を入れる FK01 の変数（無いキーは null）
		private static FieldInfo UnyoField(string PI_Key)
		{
			// Prefixes are tried in this order, and the first public static field found wins. For
			// SIWAKE_BMN the lookup tries gunySIWAKE_BMN, then gKetaSIWAKE_BMN, then
			// gstrSIWAKE_BMN. Properties and non-public fields are not found.
			foreach (string strPre in new string[] { "guny", "gKeta", "gstr" })
			{
				FieldInfo fi = typeof(FK01).GetField(strPre + PI_Key, BindingFlags.Public | BindingFlags.Static);
				if (fi != null) return fi;
			}
			return null;
		}

		// キーの値：行があればその値、無ければ FK01 の変数の値（FK01_GetUnyoInfoComm の既定値）
		private string UnyoVal(string PI_Key)
		{
			// A stored row wins over the FK01 field.
			if (m_rows.ContainsKey(PI_Key)) return Convert.ToString(m_rows[PI_Key]["UNYO_VAL"]);
			FieldInfo fi = UnyoField(PI_Key);
			if (fi == null) return "";
			object objVal = fi.GetValue(null);
			// Enum fields become their integer text, so a member with value 2 becomes "2" and
			// matches the values in m_cboVals.
			if (objVal is Enum) return Convert.ToInt32(objVal).ToString();
			return Convert.ToString(objVal);
		}

		//********************************************************************************
		//*  機能   : 運用設定を読み込んで一覧とパネルに出す
		//*  Ret    : 0=正常 , -255=異常（PO_ErrMsg に理由）
		//********************************************************************************
		private int FncHyoji(ref string PO_ErrMsg)
		{
			PO_ErrMsg = "";
			// The FK01 fields are refreshed first, because UnyoVal falls back to them for keys
			// without a row.
			if (FK01.FK01_GetUnyoInfoComm(ref PO_ErrMsg) != 0) return -255;

			DataSet ds = new DataSet();
			if (FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO " +
											  "WHERE PG_ID = '' AND TAN_CD = '' AND KAISYA_CD = @p0", ref ds, "C15", FK01.gstrKaiCd) < 0)
			{
				PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。";
				return -255;
			}
			// A new dictionary replaces the old one, so rows deleted since the last load are
			// forgotten. For a duplicated key, the last row read wins.
			m_rows = new Dictionary<string, DataRow>();
			foreach (DataRow dr in ds.Tables["C15"].Rows)
			{
				m_rows[Convert.ToString(dr["UNYO_KEY"])] = dr;
			}
			m_orgVals.Clear();

			// 一覧
			FarPoint.Win.Spread.SheetView sht = this.spdMain_Sheet1;
			for (int intRow = 0; intRow < sht.RowCount; intRow++)
			{
				string strKey = Convert.ToString(sht.Cells[intRow, (int)enmCol.Key].Value);
				DataRow dr = m_rows.ContainsKey(strKey) ? m_rows[strKey] : null;
				string strVal = UnyoVal(strKey);
				sht.Cells[intRow, (int)enmCol.KeyNm].Value = (dr == null) ? "" : dr["KEY_NM"];
				sht.Cells[intRow, (int)enmCol.ValOrg].Value = strVal;
				sht.Cells[intRow, (int)enmCol.Val].Value = strVal;
				sht.Cells[intRow, (int)enmCol.Setumei].Value = (dr == null) ? "" : dr["BIKOU_1"];
				// A key with no row is treated as changeable and visible, with a blank name and
				// description.
				sht.Cells[intRow, (int)enmCol.HenkoOk].Value = (dr == null) ? 1 : dr["HENKO_OK"];
				sht.Cells[intRow, (int)enmCol.HyojiOk].Value = (dr == null) ? 1 : dr["HYOJI_OK"];
				// A row shows only if FK01 has a field for its key and its visible flag is 1. It
				// is locked whenever its changeable flag is anything but 1.
				sht.Rows[intRow].Visible = UnyoField(strKey) != null && Convert.ToInt32(sht.Cells[intRow, (int)enmCol.HyojiOk].Value) == 1;
				sht.Rows[intRow].Locked = Convert.ToInt32(sht.Cells[intRow, (int)enmCol.HenkoOk].Value) != 1;
			}

			// パネル
			foreach (KeyValuePair<Control, string> kv in m_ctlKeys)
			{
				string strVal = UnyoVal(kv.Value);
				if (kv.Key is Ctl_GcColorCombo)
				{
					int intVal;
					// An unparsable value leaves intVal at 0. A value missing from the mapping
					// makes IndexOf return -1, which selects no item, so "3" on a {0, 1} combo
					// shows nothing.
					int.TryParse(strVal, out intVal);
					((Ctl_GcColorCombo)kv.Key).SelectedIndex = Array.IndexOf(m_cboVals[(Ctl_GcColorCombo)kv.Key], intVal);
				}
				else if (kv.Key is Ctl_GcColorNum)
				{
					// Text that does not parse as a decimal leaves the number box empty.
					decimal decVal;
					((Ctl_GcColorNum)kv.Key).Value = decimal.TryParse(strVal, out decVal) ? decVal : (decimal?)null;
				}
				else
				{
					kv.Key.Text = strVal;
				}
				// 変更の有無は表示した値と比べる（入力範囲外で空になった値は変更にしない）
				m_orgVals[kv.Value] = CtlVal(kv.Key);
			}
			return 0;
		}

		// パネルのコントロールの値
		private string CtlVal(Control PI_Ctl)
		{
			if (PI_Ctl is Ctl_GcColorCombo)
			{
				Ctl_GcColorCombo cbo = (Ctl_GcColorCombo)PI_Ctl;
				// A combo with nothing selected yields "". Otherwise it yields the mapped integer
				// as text.
				return (cbo.SelectedIndex < 0) ? "" : m_cboVals[cbo][cbo.SelectedIndex].ToString();
			}
			if (PI_Ctl is Ctl_GcColorNum)
			{
				decimal? decVal = ((Ctl_GcColorNum)PI_Ctl).Value;
				// decimal.ToInt32 drops the fraction toward zero, so 2.7 is compared and stored as
				// "2".
				return decVal.HasValue ? decimal.ToInt32(decVal.Value).ToString() : "";
			}
			return PI_Ctl.Text.Trim();
		}

		//********************************************************************************
		//*  機能   : 変えた値を運用設定に書き込む（一覧とパネル、一つのトランザクション）
		//*  Ret    : 0=正常 , -255=異常（PO_ErrMsg に理由）
		//********************************************************************************
		private int FncKousin(ref string PO_ErrMsg)
		{
			PO_ErrMsg = "";
			Dictionary<string, string> chg = new Dictionary<string, string>();
			FarPoint.Win.Spread.SheetView sht = this.spdMain_Sheet1;
			for (int intRow = 0; intRow < sht.RowCount; intRow++)
			{
				// Only visible rows count, so hidden keys are never written even if their cells
				// differ. The trimmed cell is compared with the loaded text.
				string strVal = Convert.ToString(sht.Cells[intRow, (int)enmCol.Val].Value).Trim();
				if (sht.Rows[intRow].Visible && strVal != Convert.ToString(sht.Cells[intRow, (int)enmCol.ValOrg].Value))
				{
					sht.Cells[intRow, (int)enmCol.ValChg].Value = strVal;
					chg[Convert.ToString(sht.Cells[intRow, (int)enmCol.Key].Value)] = strVal;
				}
			}
			foreach (KeyValuePair<Control, string> kv in m_ctlKeys)
			{
				// Panel changes are applied after grid changes, so when both change the same key,
				// the panel value is the one written.
				if (CtlVal(kv.Key) != m_orgVals[kv.Value]) chg[kv.Value] = CtlVal(kv.Key);
			}
			// With no changes, no transaction is opened. The message comes back through the error
			// path, so F5 shows it as a warning.
			if (chg.Count == 0)
			{
				PO_ErrMsg = "変更された設定がありません。";
				return -255;
			}

			if (FK01.gcnnMain.BeginTrans() != 0)
			{
				PO_ErrMsg = "トランザクションの開始に失敗しました。";
				return -255;
			}
			foreach (KeyValuePair<string, string> kv in chg)
			{
				// 行のある項目は変更可否・表示可否・備考をそのまま残す
				DataRow dr = m_rows.ContainsKey(kv.Key) ? m_rows[kv.Key] : null;
				string strPgId = "", strTanCd = "", strKey = kv.Key, strVal = kv.Value;
				// PG_ID and TAN_CD are passed empty, so the company-wide row is written. A key
				// with no row is written as changeable and visible, with empty remarks.
				if (FK01.FK01_WriteUnyoInfo(ref strPgId, ref strTanCd, ref strKey, ref strVal, ref PO_ErrMsg,
											dr == null || Convert.ToInt32(dr["HENKO_OK"]) == 1, dr == null || Convert.ToInt32(dr["HYOJI_OK"]) == 1,
											dr == null ? "" : Convert.ToString(dr["BIKOU_1"]), dr == null ? "" : Convert.ToString(dr["BIKOU_2"]), dr == null ? "" : Convert.ToString(dr["BIKOU_3"])) != 0)
				{
					// The first failed key rolls back every key written before it in this run. The
					// message shown is whatever FK01_WriteUnyoInfo left in PO_ErrMsg.
					FK01.gcnnMain.RollBack();
					return -255;
				}
			}
			if (FK01.gcnnMain.Commit() != 0)
			{
				FK01.gcnnMain.RollBack();
				PO_ErrMsg = "運用設定の更新に失敗しました。";
				return -255;
			}
			// The log lists the changed keys separated by commas, such as
			// SIWAKE_BMN,OPELOG_SAVE_MO.
			FK01.FK01_WriteOpeLog("更新", string.Join(",", chg.Keys));
			// Reloading resets ValOrg and m_orgVals to the saved values, so a second F5 without
			// edits reports no change. A failed reload returns -255 even though the commit has
			// already happened.
			return FncHyoji(ref PO_ErrMsg);
		}

		//********************************************************************************
		//*  F5 更新
		//********************************************************************************
		protected override void SubF5Syori()
		{
			string strMsg = "";
			this.Cursor = Cursors.WaitCursor;
			// -255 covers both "no changes" and real failures. In either case the message is shown
			// and the success notice is skipped.
			int intRet = FncKousin(ref strMsg);
			this.Cursor = Cursors.Default;
			if (intRet != 0)
			{
				MessageBox.Show(strMsg, MDL_C15_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return;
			}
			MessageBox.Show("更新しました。", MDL_C15_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information);
		}
	}
}
