using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Font = System.Drawing.Font;

namespace MiteRio
{
	public partial class FRM_C15_001 : FRM_COM01_001
	{
		//メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
		//Windows フォーム デザイナを使用して変更できます。  
		//コード エディタは使用しないでください。
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			var flatScrollBarRenderer1 = new FarPoint.Win.Spread.FlatScrollBarRenderer();
			var flatScrollBarRenderer2 = new FarPoint.Win.Spread.FlatScrollBarRenderer();
			var listItem17 = new GrapeCity.Win.Editors.ListItem();
			var subItem33 = new GrapeCity.Win.Editors.SubItem();
			var listItem18 = new GrapeCity.Win.Editors.ListItem();
			var subItem34 = new GrapeCity.Win.Editors.SubItem();
			var listItem19 = new GrapeCity.Win.Editors.ListItem();
			var subItem35 = new GrapeCity.Win.Editors.SubItem();
			var listItem20 = new GrapeCity.Win.Editors.ListItem();
			var subItem36 = new GrapeCity.Win.Editors.SubItem();
			var listItem21 = new GrapeCity.Win.Editors.ListItem();
			var subItem37 = new GrapeCity.Win.Editors.SubItem();
			var listItem22 = new GrapeCity.Win.Editors.ListItem();
			var subItem38 = new GrapeCity.Win.Editors.SubItem();
			var listItem23 = new GrapeCity.Win.Editors.ListItem();
			var subItem39 = new GrapeCity.Win.Editors.SubItem();
			var listItem24 = new GrapeCity.Win.Editors.ListItem();
			var subItem40 = new GrapeCity.Win.Editors.SubItem();
			var listItem25 = new GrapeCity.Win.Editors.ListItem();
			var subItem41 = new GrapeCity.Win.Editors.SubItem();
			var listItem26 = new GrapeCity.Win.Editors.ListItem();
			var subItem42 = new GrapeCity.Win.Editors.SubItem();
			var listItem27 = new GrapeCity.Win.Editors.ListItem();
			var subItem43 = new GrapeCity.Win.Editors.SubItem();
			var listItem28 = new GrapeCity.Win.Editors.ListItem();
			var subItem44 = new GrapeCity.Win.Editors.SubItem();
			var listItem29 = new GrapeCity.Win.Editors.ListItem();
			var subItem45 = new GrapeCity.Win.Editors.SubItem();
			var listItem30 = new GrapeCity.Win.Editors.ListItem();
			var subItem46 = new GrapeCity.Win.Editors.SubItem();
			var listItem31 = new GrapeCity.Win.Editors.ListItem();
			var subItem47 = new GrapeCity.Win.Editors.SubItem();
			var listItem32 = new GrapeCity.Win.Editors.ListItem();
			var subItem48 = new GrapeCity.Win.Editors.SubItem();
			var listItem33 = new GrapeCity.Win.Editors.ListItem();
			var subItem49 = new GrapeCity.Win.Editors.SubItem();
			var listItem34 = new GrapeCity.Win.Editors.ListItem();
			var subItem50 = new GrapeCity.Win.Editors.SubItem();
			var listItem35 = new GrapeCity.Win.Editors.ListItem();
			var subItem51 = new GrapeCity.Win.Editors.SubItem();
			var listItem36 = new GrapeCity.Win.Editors.ListItem();
			var subItem52 = new GrapeCity.Win.Editors.SubItem();
			this.bgWorkerHyoji = new System.ComponentModel.BackgroundWorker();
			this.Ani_ProgressRev1 = new Ani_ProgressRev();
			this.bgWorkerKousin = new System.ComponentModel.BackgroundWorker();
			this.pnlSentaku = new System.Windows.Forms.Panel();
			this.RadioButton3 = new System.Windows.Forms.RadioButton();
			this.RadioButton4 = new System.Windows.Forms.RadioButton();
			this.RadioButton2 = new System.Windows.Forms.RadioButton();
			this.FpSpread1 = new FarPoint.Win.Spread.FpSpread();
			this.SheetView1 = new FarPoint.Win.Spread.SheetView();
			this.RadioButton1 = new System.Windows.Forms.RadioButton();
			this.txtDummy = new Ctl_GcColorText(this.components);
			this.spdMain = new FarPoint.Win.Spread.FpSpread();
			this.spdMain_Sheet1 = new FarPoint.Win.Spread.SheetView();
			this.txtItiranDate = new Ctl_GcColorDate(this.components);
			this.cboItiranCombo = new Ctl_GcColorCombo(this.components);
			this.txtItiranStr = new Ctl_GcColorText(this.components);
			this.txtItiranNum = new Ctl_GcColorNum(this.components);
			this.pnlDefault = new System.Windows.Forms.Panel();
			this.txtItiranMstCd = new Ctl_GcCdBox(this.components);
			this.pnlKaikei = new System.Windows.Forms.Panel();
			this.grpBugyo = new System.Windows.Forms.GroupBox();
			this.pnlBugyo21 = new System.Windows.Forms.Panel();
			this.lblTitleBUGYO_21_WAREKI_HOSEI = new System.Windows.Forms.Label();
			this.lblBUGYO_21_WAREKI_HOSEI = new System.Windows.Forms.Label();
			this.txtBUGYO_21_WAREKI_HOSEI = new Ctl_GcColorNum(this.components);
			this.SpinButton1 = new GrapeCity.Win.Editors.SpinButton();
			this.pnlBugyoI = new System.Windows.Forms.Panel();
			this.lblTitleBUGYO_I_KETA_KMK_CD = new System.Windows.Forms.Label();
			this.txtBUGYO_I_KETA_DENNO = new Ctl_GcColorNum(this.components);
			this.SpinButton6 = new GrapeCity.Win.Editors.SpinButton();
			this.lblBUGYO_I_KETA_DENNO = new System.Windows.Forms.Label();
			this.lblBUGYO_I_KETA_KMK_CD = new System.Windows.Forms.Label();
			this.lblTitleBUGYO_I_KETA_DENNO = new System.Windows.Forms.Label();
			this.txtBUGYO_I_KETA_KMK_CD = new Ctl_GcColorNum(this.components);
			this.SpinButton2 = new GrapeCity.Win.Editors.SpinButton();
			this.txtBUGYO_I_KETA_TORSK_CD = new Ctl_GcColorNum(this.components);
			this.SpinButton5 = new GrapeCity.Win.Editors.SpinButton();
			this.lblTitleBUGYO_I_KETA_HJO_CD = new System.Windows.Forms.Label();
			this.lblBUGYO_I_KETA_TORSK_CD = new System.Windows.Forms.Label();
			this.lblBUGYO_I_KETA_HJO_CD = new System.Windows.Forms.Label();
			this.lblTitleBUGYO_I_KETA_TORSK_CD = new System.Windows.Forms.Label();
			this.txtBUGYO_I_KETA_HJO_CD = new Ctl_GcColorNum(this.components);
			this.SpinButton3 = new GrapeCity.Win.Editors.SpinButton();
			this.txtBUGYO_I_KETA_BMN_CD = new Ctl_GcColorNum(this.components);
			this.SpinButton4 = new GrapeCity.Win.Editors.SpinButton();
			this.lblTitleBUGYO_I_KETA_BMN_CD = new System.Windows.Forms.Label();
			this.lblBUGYO_I_KETA_BMN_CD = new System.Windows.Forms.Label();
			this.Panel1 = new System.Windows.Forms.Panel();
			this.lblTitleKAIKEI_SOFT = new System.Windows.Forms.Label();
			this.cboKAIKEI_SOFT = new Ctl_GcColorCombo(this.components);
			this.lblTitleTENKIKYOKA_KBN = new System.Windows.Forms.Label();
			this.lblKAIKEI_SOFT = new System.Windows.Forms.Label();
			this.lblTitleAKAKUROTENKI_KBN = new System.Windows.Forms.Label();
			this.lblSIWAKE_BMN = new System.Windows.Forms.Label();
			this.cboTENKIKYOKA_KBN = new Ctl_GcColorCombo(this.components);
			this.lblAKAKUROTENKI_KBN = new System.Windows.Forms.Label();
			this.lblTitleSIWAKE_BMN = new System.Windows.Forms.Label();
			this.lblTENKIKYOKA_KBN = new System.Windows.Forms.Label();
			this.cboAKAKUROTENKI_KBN = new Ctl_GcColorCombo(this.components);
			this.cboSIWAKE_BMN = new Ctl_GcColorCombo(this.components);
			this.spdHyoji = new FarPoint.Win.Spread.FpSpread();
			this.spdHyoji_Sheet1 = new FarPoint.Win.Spread.SheetView();
			this.pnlHyoji = new System.Windows.Forms.Panel();
			this.Label27 = new System.Windows.Forms.Label();
			this.lblWEB_REPORT_OP_DBUserNm = new System.Windows.Forms.Label();
			this.txtWEB_REPORT_OP_DBUserNm = new Ctl_GcColorText(this.components);
			this.lblTitleWEB_REPORT_OP_DBUserNm = new System.Windows.Forms.Label();
			this.lblWEB_REPORT_OP_DBNm = new System.Windows.Forms.Label();
			this.txtWEB_REPORT_OP_DBNm = new Ctl_GcColorText(this.components);
			this.lblTitleWEB_REPORT_OP_DBNm = new System.Windows.Forms.Label();
			this.lblWEB_REPORT_OP_ServerNm = new System.Windows.Forms.Label();
			this.txtWEB_REPORT_OP_ServerNm = new Ctl_GcColorText(this.components);
			this.lblTitleWEB_REPORT_OP_ServerNm = new System.Windows.Forms.Label();
			this.lblWEB_REPORT_OP_KeiyakuId = new System.Windows.Forms.Label();
			this.txtWEB_REPORT_OP_KeiyakuId = new Ctl_GcColorText(this.components);
			this.lblTitleWEB_REPORT_OP_KeiyakuId = new System.Windows.Forms.Label();
			this.lblWEB_REPORT_OPTION = new System.Windows.Forms.Label();
			this.cboWEB_REPORT_OPTION = new Ctl_GcColorCombo(this.components);
			this.lblTitleWEB_REPORT_OPTION = new System.Windows.Forms.Label();
			this.lblOpelogSaveMo = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.txtOpelogSaveMo = new Ctl_GcColorText(this.components);
			this.lblTitleOpelogSaveMo = new System.Windows.Forms.Label();
			this.lblFAQ_Url = new System.Windows.Forms.LinkLabel();
			this.txtFAQ_UserId = new Ctl_GcColorText(this.components);
			this.txtFAQ_VerNo = new Ctl_GcColorText(this.components);
			this.lblSYOUNIN_OPTION = new System.Windows.Forms.Label();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label12 = new System.Windows.Forms.Label();
			this.lblGAIKOKU_RIYO = new System.Windows.Forms.Label();
			this.lblTEIKI_URI_OPTION = new System.Windows.Forms.Label();
			this.lblFB_HIKI_NYUKIN_OPTION = new System.Windows.Forms.Label();
			this.lblBTOB_OPTION = new System.Windows.Forms.Label();
			this.lblMIHARAI_OPTION = new System.Windows.Forms.Label();
			this.cboGAIKOKU_RIYO = new Ctl_GcColorCombo(this.components);
			this.cboTEIKI_URI_OPTION = new Ctl_GcColorCombo(this.components);
			this.cboFB_HIKI_NYUKIN_OPTION = new Ctl_GcColorCombo(this.components);
			this.cboBTOB_OPTION = new Ctl_GcColorCombo(this.components);
			this.cboMIHARAI_OPTION = new Ctl_GcColorCombo(this.components);
			this.lblTitleGAIKOKU_RIYO = new System.Windows.Forms.Label();
			this.lblTitleFAQ_UserId = new System.Windows.Forms.Label();
			this.lblTitleFAQ_Url = new System.Windows.Forms.Label();
			this.lblTitleFAQ_VerNo = new System.Windows.Forms.Label();
			this.lblTitleTEIKI_URI_OPTION = new System.Windows.Forms.Label();
			this.lblTitleFB_HIKI_NYUKIN_OPTION = new System.Windows.Forms.Label();
			this.lblTitleBTOB_OPTION = new System.Windows.Forms.Label();
			this.lblTitleMIHARAI_OPTION = new System.Windows.Forms.Label();
			this.cboSYOUNIN_OPTION = new Ctl_GcColorCombo(this.components);
			this.lblTitleSYOUNIN_OPTION = new System.Windows.Forms.Label();
			this.pnlSetumei = new System.Windows.Forms.Panel();
			this.lblSetumei = new System.Windows.Forms.Label();
			this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
			this.pnlSonota = new System.Windows.Forms.Panel();
			this.GroupBox3 = new System.Windows.Forms.GroupBox();
			this.Label10 = new System.Windows.Forms.Label();
			this.Label11 = new System.Windows.Forms.Label();
			this.chkNykNebiDenku_Siyo_2 = new Ctl_ColorCheck();
			this.Label7 = new System.Windows.Forms.Label();
			this.chkNykNebiDenku_Siyo_1 = new Ctl_ColorCheck();
			this.txtNykNebiDenku_Rm_2 = new Ctl_GcColorText(this.components);
			this.Label5 = new System.Windows.Forms.Label();
			this.txtNykNebiDenku_Rm_1 = new Ctl_GcColorText(this.components);
			this.GroupBox1 = new System.Windows.Forms.GroupBox();
			this.chkNykFuriDenku_Siyo_2 = new Ctl_ColorCheck();
			this.Label4 = new System.Windows.Forms.Label();
			this.Label9 = new System.Windows.Forms.Label();
			this.Label8 = new System.Windows.Forms.Label();
			this.txtNykFuriDenku_Rm_2 = new Ctl_GcColorText(this.components);
			this.chkNykFuriDenku_Siyo_1 = new Ctl_ColorCheck();
			this.Label1 = new System.Windows.Forms.Label();
			this.txtNykFuriDenku_Rm_1 = new Ctl_GcColorText(this.components);
			this.Label2 = new System.Windows.Forms.Label();
			this.pnlFoot.SuspendLayout();
			this.pnlTitle.SuspendLayout();
			this.pnl1.SuspendLayout();
			this.pnlSentaku.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.FpSpread1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.SheetView1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtDummy).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.spdMain).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.spdMain_Sheet1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranDate).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboItiranCombo).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranStr).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranNum).BeginInit();
			this.pnlDefault.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtItiranMstCd).BeginInit();
			this.pnlKaikei.SuspendLayout();
			this.grpBugyo.SuspendLayout();
			this.pnlBugyo21.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_21_WAREKI_HOSEI).BeginInit();
			this.pnlBugyoI.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_DENNO).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_KMK_CD).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_TORSK_CD).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_HJO_CD).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_BMN_CD).BeginInit();
			this.Panel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.cboKAIKEI_SOFT).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboTENKIKYOKA_KBN).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboAKAKUROTENKI_KBN).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboSIWAKE_BMN).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.spdHyoji).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.spdHyoji_Sheet1).BeginInit();
			this.pnlHyoji.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_DBUserNm).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_DBNm).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_ServerNm).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_KeiyakuId).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboWEB_REPORT_OPTION).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtOpelogSaveMo).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtFAQ_UserId).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtFAQ_VerNo).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboGAIKOKU_RIYO).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboTEIKI_URI_OPTION).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboFB_HIKI_NYUKIN_OPTION).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboBTOB_OPTION).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboMIHARAI_OPTION).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.cboSYOUNIN_OPTION).BeginInit();
			this.pnlSetumei.SuspendLayout();
			this.pnlSonota.SuspendLayout();
			this.GroupBox3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtNykNebiDenku_Rm_2).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtNykNebiDenku_Rm_1).BeginInit();
			this.GroupBox1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.txtNykFuriDenku_Rm_2).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.txtNykFuriDenku_Rm_1).BeginInit();
			this.SuspendLayout();
			//
			//pnlFoot
			//
			this.pnlFoot.Location = new System.Drawing.Point(0, 565);
			//
			//btnF5
			//
			this.btnF5.TabIndex = 8;
			this.btnF5.Text = "更新";
			//
			//btnF6
			//
			this.btnF6.TabIndex = 9;
			//
			//btnF12
			//
			this.btnF12.TabIndex = 15;
			//
			//btnF7
			//
			this.btnF7.TabIndex = 10;
			this.btnF7.Text = "";
			//
			//btnF11
			//
			this.btnF11.TabIndex = 14;
			this.btnF11.Text = "";
			//
			//btnF8
			//
			this.btnF8.TabIndex = 11;
			this.btnF8.Text = "";
			//
			//btnF10
			//
			this.btnF10.TabIndex = 13;
			this.btnF10.Text = "";
			//
			//btnF9
			//
			this.btnF9.TabIndex = 12;
			this.btnF9.Text = "";
			//
			//pnlTitle
			//
			this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
			this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
			this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
			//
			//lblFrmTitle
			//
			this.lblFrmTitle.Text = "運用設定";
			//
			//pnl1
			//
			this.pnl1.Controls.Add(this.pnlHyoji);
			this.pnl1.Controls.Add(this.pnlKaikei);
			this.pnl1.Controls.Add(this.pnlDefault);
			this.pnl1.Controls.Add(this.pnlSetumei);
			this.pnl1.Controls.Add(this.pnlSonota);
			this.pnl1.Controls.Add(this.pnlSentaku);
			this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(792, 531);
			//
			//Ani_ProgressRev1
			//
			this.Ani_ProgressRev1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
			this.Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.Ani_ProgressRev1.Location = new System.Drawing.Point(680, 12);
			this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
			this.Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
			this.Ani_ProgressRev1.StepInterval = 100;
			this.Ani_ProgressRev1.TabIndex = 9;
			this.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
			this.Ani_ProgressRev1.Visible = false;
			//
			//pnlSentaku
			//
			this.pnlSentaku.Controls.Add(this.RadioButton3);
			this.pnlSentaku.Controls.Add(this.RadioButton4);
			this.pnlSentaku.Controls.Add(this.RadioButton2);
			this.pnlSentaku.Controls.Add(this.FpSpread1);
			this.pnlSentaku.Controls.Add(this.RadioButton1);
			this.pnlSentaku.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlSentaku.Location = new System.Drawing.Point(0, 0);
			this.pnlSentaku.Name = "pnlSentaku";
			this.pnlSentaku.Size = new System.Drawing.Size(788, 41);
			this.pnlSentaku.TabIndex = 2;
			//
			//RadioButton3
			//
			this.RadioButton3.Appearance = System.Windows.Forms.Appearance.Button;
			this.RadioButton3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
			this.RadioButton3.ForeColor = System.Drawing.Color.White;
			this.RadioButton3.Location = new System.Drawing.Point(437, 6);
			this.RadioButton3.Name = "RadioButton3";
			this.RadioButton3.Size = new System.Drawing.Size(117, 30);
			this.RadioButton3.TabIndex = 3;
			this.RadioButton3.TabStop = true;
			this.RadioButton3.Text = "オプション";
			this.RadioButton3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.RadioButton3.UseVisualStyleBackColor = false;
			this.RadioButton3.Visible = false;
			//
			//RadioButton4
			//
			this.RadioButton4.Appearance = System.Windows.Forms.Appearance.Button;
			this.RadioButton4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
			this.RadioButton4.ForeColor = System.Drawing.Color.White;
			this.RadioButton4.Location = new System.Drawing.Point(189, 6);
			this.RadioButton4.Name = "RadioButton4";
			this.RadioButton4.Size = new System.Drawing.Size(117, 30);
			this.RadioButton4.TabIndex = 1;
			this.RadioButton4.TabStop = true;
			this.RadioButton4.Text = "その他";
			this.RadioButton4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.RadioButton4.UseVisualStyleBackColor = false;
			//
			//RadioButton2
			//
			this.RadioButton2.Appearance = System.Windows.Forms.Appearance.Button;
			this.RadioButton2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
			this.RadioButton2.ForeColor = System.Drawing.Color.White;
			this.RadioButton2.Location = new System.Drawing.Point(313, 6);
			this.RadioButton2.Name = "RadioButton2";
			this.RadioButton2.Size = new System.Drawing.Size(117, 30);
			this.RadioButton2.TabIndex = 2;
			this.RadioButton2.TabStop = true;
			this.RadioButton2.Text = "会計連動";
			this.RadioButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.RadioButton2.UseVisualStyleBackColor = false;
			//
			//FpSpread1
			//
			this.FpSpread1.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, ";
			this.FpSpread1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(245)))), ((int)(((byte)(240)))));
			this.FpSpread1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.FpSpread1.Location = new System.Drawing.Point(164, 202);
			this.FpSpread1.Name = "FpSpread1";
			this.FpSpread1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.FpSpread1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { this.SheetView1 });
			this.FpSpread1.Size = new System.Drawing.Size(737, 344);
			this.FpSpread1.TabIndex = 6;
			this.FpSpread1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.FpSpread1.SetViewportLeftColumn(0, 0, 1);
			this.FpSpread1.SetViewportTopRow(0, 0, 31);
			//
			//SheetView1
			//
			this.SheetView1.Reset();
			this.SheetView1.SheetName = "Sheet1";
			this.SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
			this.SheetView1.RowCount = 65;
			this.SheetView1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
			this.SheetView1.Cells.Get(0, 0).Value = "KAISI_YMD";
			this.SheetView1.Cells.Get(1, 0).Value = "KESSAN_MD";
			this.SheetView1.Cells.Get(2, 0).Value = "INP_KNS_YMD";
			this.SheetView1.Cells.Get(3, 0).Value = "INP_LIM_YMD";
			this.SheetView1.Cells.Get(4, 0).Value = "ZEI_SANSYUTU";
			this.SheetView1.Cells.Get(5, 0).Value = "ZEI_KEISAN";
			this.SheetView1.Cells.Get(6, 0).Value = "ZEI_CD";
			this.SheetView1.Cells.Get(7, 0).Value = "TAX_LAST_LINE_NO";
			this.SheetView1.Cells.Get(8, 0).Value = "KAZEI_URI_CD";
			this.SheetView1.Cells.Get(9, 0).Value = "KAZEI_SIR_CD";
			this.SheetView1.Cells.Get(10, 0).Value = "HIKAZEI_URI_CD";
			this.SheetView1.Cells.Get(11, 0).Value = "HIKAZEI_SIR_CD";
			this.SheetView1.Cells.Get(12, 0).Value = "INP_TAN_KBN";
			this.SheetView1.Cells.Get(13, 0).Value = "YUKOUZAIKO_KBN";
			this.SheetView1.Cells.Get(14, 0).Value = "TOKHIN_TANKA_KBN";
			this.SheetView1.Cells.Get(15, 0).Value = "SIRHIN_TANKA_KBN";
			this.SheetView1.Cells.Get(16, 0).Value = "USE_SOUKO";
			this.SheetView1.Cells.Get(17, 0).Value = "USE_IRISU_CASE";
			this.SheetView1.Cells.Get(18, 0).Value = "USE_KENMEI";
			this.SheetView1.Cells.Get(19, 0).Value = "RIREKI_KBN";
			this.SheetView1.Cells.Get(20, 0).Value = "TANA_SUR_KBN";
			this.SheetView1.Cells.Get(21, 0).Value = "TANA_HOU";
			this.SheetView1.Cells.Get(22, 0).Value = "GENKA_HOU";
			this.SheetView1.Cells.Get(23, 0).Value = "ZAIKO_KJN";
			this.SheetView1.Cells.Get(24, 0).Value = "SEIQKYOKA_KBN";
			this.SheetView1.Cells.Get(25, 0).Value = "SIHAKYOKA_KBN";
			this.SheetView1.Cells.Get(26, 0).Value = "TANAKYOKA_KBN";
			this.SheetView1.Cells.Get(27, 0).Value = "ZANDAKA_DISP_KBN";
			this.SheetView1.Cells.Get(28, 0).Value = "KNSK_INIT_JIGYOU";
			this.SheetView1.Cells.Get(29, 0).Value = "KNSK_INIT_URI_NOUNYU";
			this.SheetView1.Cells.Get(30, 0).Value = "KNSK_INIT_URI_HIN";
			this.SheetView1.Cells.Get(31, 0).Value = "KNSK_INIT_SIR_CHOKUSO";
			this.SheetView1.Cells.Get(32, 0).Value = "KNSK_INIT_SIR_HIN";
			this.SheetView1.Cells.Get(33, 0).Value = "DLT_LOG_YMD";
			this.SheetView1.Cells.Get(34, 0).Value = "DLT_SETL_YMD";
			this.SheetView1.Cells.Get(35, 0).Value = "SEIQ_SIM_YMD";
			this.SheetView1.Cells.Get(36, 0).Value = "SHA_SIM_YMD";
			this.SheetView1.Cells.Get(37, 0).Value = "TANKA_SYOSU_DISP";
			this.SheetView1.Cells.Get(38, 0).Value = "SUR_SYOSU_DISP";
			this.SheetView1.Cells.Get(39, 0).Value = "JUR_SYOSU_DISP";
			this.SheetView1.Cells.Get(40, 0).Value = "NAGASA_SYOSU_DISP";
			this.SheetView1.Cells.Get(41, 0).Value = "TANKA_SYOSU_CALC";
			this.SheetView1.Cells.Get(42, 0).Value = "SUR_SYOSU_CALC";
			this.SheetView1.Cells.Get(43, 0).Value = "JUR_SYOSU_CALC";
			this.SheetView1.Cells.Get(44, 0).Value = "NAGASA_SYOSU_CALC";
			this.SheetView1.Cells.Get(45, 0).Value = "JUR_YUKO_CALC";
			this.SheetView1.Cells.Get(46, 0).Value = "HINMST_TANKA_SYOSU_DISP";
			this.SheetView1.Cells.Get(47, 0).Value = "HINMST_SUR_SYOSU_DISP";
			this.SheetView1.Cells.Get(48, 0).Value = "HINMST_JUR_SYOSU_DISP";
			this.SheetView1.Cells.Get(49, 0).Value = "HINMST_NAGASA_SYOSU_DISP";
			this.SheetView1.Cells.Get(50, 0).Value = "TOKSK_KBN1";
			this.SheetView1.Cells.Get(51, 0).Value = "TOKSK_KBN2";
			this.SheetView1.Cells.Get(52, 0).Value = "TOKSK_KBN3";
			this.SheetView1.Cells.Get(53, 0).Value = "TOKSK_KBN4";
			this.SheetView1.Cells.Get(54, 0).Value = "TOKSK_KBN5";
			this.SheetView1.Cells.Get(55, 0).Value = "SIRSK_KBN1";
			this.SheetView1.Cells.Get(56, 0).Value = "SIRSK_KBN2";
			this.SheetView1.Cells.Get(57, 0).Value = "SIRSK_KBN3";
			this.SheetView1.Cells.Get(58, 0).Value = "SIRSK_KBN4";
			this.SheetView1.Cells.Get(59, 0).Value = "SIRSK_KBN5";
			this.SheetView1.Cells.Get(60, 0).Value = "HIN_KBN1";
			this.SheetView1.Cells.Get(61, 0).Value = "HIN_KBN2";
			this.SheetView1.Cells.Get(62, 0).Value = "HIN_KBN3";
			this.SheetView1.Cells.Get(63, 0).Value = "HIN_KBN4";
			this.SheetView1.Cells.Get(64, 0).Value = "HIN_KBN5";
			this.SheetView1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.SheetView1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.SheetView1.ColumnFooter.DefaultStyle.Locked = false;
			this.SheetView1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
			this.SheetView1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
			this.SheetView1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
			this.SheetView1.ColumnFooterSheetCornerStyle.Locked = false;
			this.SheetView1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
			this.SheetView1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー";
			this.SheetView1.ColumnHeader.Cells.Get(0, 1).Value = "項目名";
			this.SheetView1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）";
			this.SheetView1.ColumnHeader.Cells.Get(0, 3).Value = "設定値";
			this.SheetView1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）";
			this.SheetView1.ColumnHeader.Cells.Get(0, 5).Value = "説明";
			this.SheetView1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否";
			this.SheetView1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否";
			this.SheetView1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.SheetView1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.SheetView1.ColumnHeader.DefaultStyle.Locked = false;
			this.SheetView1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
			this.SheetView1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.ColumnHeader.Rows.Get(0).Height = 19F;
			this.SheetView1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.Columns.Get(0).Label = "運用設定キー";
			this.SheetView1.Columns.Get(0).Width = 214F;
			this.SheetView1.Columns.Get(1).Label = "項目名";
			this.SheetView1.Columns.Get(1).Width = 232F;
			this.SheetView1.Columns.Get(3).Label = "設定値";
			this.SheetView1.Columns.Get(3).Width = 175F;
			this.SheetView1.Columns.Get(5).Label = "説明";
			this.SheetView1.Columns.Get(5).Width = 643F;
			this.SheetView1.DefaultStyle.BackColor = System.Drawing.Color.White;
			this.SheetView1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.SheetView1.DefaultStyle.Locked = false;
			this.SheetView1.DefaultStyle.Parent = "DataAreaDefault";
			this.SheetView1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.SheetView1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.SheetView1.FilterBar.DefaultStyle.Locked = false;
			this.SheetView1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
			this.SheetView1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
			this.SheetView1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
			this.SheetView1.FilterBarHeaderStyle.Locked = false;
			this.SheetView1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
			this.SheetView1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.SheetView1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
			this.SheetView1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.Protect = true;
			this.SheetView1.RowHeader.Columns.Default.Resizable = false;
			this.SheetView1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.SheetView1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.SheetView1.RowHeader.DefaultStyle.Locked = false;
			this.SheetView1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
			this.SheetView1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
			this.SheetView1.SelectionForeColor = System.Drawing.Color.White;
			this.SheetView1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.SheetView1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
			this.SheetView1.SheetCornerStyle.Locked = false;
			this.SheetView1.SheetCornerStyle.Parent = "HeaderDefault";
			this.SheetView1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
			this.SheetView1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.SheetView1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
			//
			//RadioButton1
			//
			this.RadioButton1.Appearance = System.Windows.Forms.Appearance.Button;
			this.RadioButton1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
			this.RadioButton1.ForeColor = System.Drawing.Color.White;
			this.RadioButton1.Location = new System.Drawing.Point(15, 6);
			this.RadioButton1.Name = "RadioButton1";
			this.RadioButton1.Size = new System.Drawing.Size(168, 30);
			this.RadioButton1.TabIndex = 0;
			this.RadioButton1.TabStop = true;
			this.RadioButton1.Text = "導入設定・規定値設定";
			this.RadioButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.RadioButton1.UseVisualStyleBackColor = false;
			//
			//txtDummy
			//
			this.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtDummy.HighlightText = true;
			this.txtDummy.Location = new System.Drawing.Point(414, 4);
			this.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtDummy.Name = "txtDummy";
			this.txtDummy.Size = new System.Drawing.Size(120, 20);
			this.txtDummy.TabIndex = 3;
			this.txtDummy.Text = "ダミー";
			this.txtDummy.Visible = false;
			//
			//spdMain
			//
			this.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0";
			this.spdMain.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(245)))), ((int)(((byte)(240)))));
			this.spdMain.HorizontalScrollBar.Buttons = new FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton");
			this.spdMain.HorizontalScrollBar.Name = "";
			flatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(((int)(((byte)(121)))), ((int)(((byte)(121)))), ((int)(((byte)(121)))));
			flatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			flatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(((int)(((byte)(171)))), ((int)(((byte)(171)))), ((int)(((byte)(171)))));
			flatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(219)))), ((int)(((byte)(219)))));
			this.spdMain.HorizontalScrollBar.Renderer = flatScrollBarRenderer1;
			this.spdMain.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.spdMain.Location = new System.Drawing.Point(3, 37);
			this.spdMain.Name = "spdMain";
			this.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.spdMain.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { this.spdMain_Sheet1 });
			this.spdMain.Size = new System.Drawing.Size(737, 344);
			this.spdMain.TabIndex = 6;
			this.spdMain.VerticalScrollBar.Buttons = new FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton");
			this.spdMain.VerticalScrollBar.Name = "";
			flatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(((int)(((byte)(121)))), ((int)(((byte)(121)))), ((int)(((byte)(121)))));
			flatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			flatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(((int)(((byte)(171)))), ((int)(((byte)(171)))), ((int)(((byte)(171)))));
			flatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(219)))), ((int)(((byte)(219)))));
			this.spdMain.VerticalScrollBar.Renderer = flatScrollBarRenderer2;
			this.spdMain.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.spdMain.SetViewportTopRow(0, 0, 52);
			//
			//spdMain_Sheet1
			//
			this.spdMain_Sheet1.Reset();
			this.spdMain_Sheet1.SheetName = "Sheet1";
			this.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
			this.spdMain_Sheet1.RowCount = 94;
			this.spdMain_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
			this.spdMain_Sheet1.Cells.Get(0, 0).Value = "KAISI_YMD";
			this.spdMain_Sheet1.Cells.Get(1, 0).Value = "KESSAN_MD";
			this.spdMain_Sheet1.Cells.Get(2, 0).Value = "INP_MIN_YMD";
			this.spdMain_Sheet1.Cells.Get(3, 0).Value = "INP_MAX_YMD";
			this.spdMain_Sheet1.Cells.Get(4, 0).Value = "INP_MIN_YMD_JYUHTU";
			this.spdMain_Sheet1.Cells.Get(5, 0).Value = "INP_MAX_YMD_JYUHTU";
			this.spdMain_Sheet1.Cells.Get(6, 0).Value = "ZEI_SANSYUTU";
			this.spdMain_Sheet1.Cells.Get(7, 0).Value = "ZEI_KEISAN";
			this.spdMain_Sheet1.Cells.Get(8, 0).Value = "TAX_LAST_LINE_NO";
			this.spdMain_Sheet1.Cells.Get(9, 0).Value = "KAZEI_URI_CD";
			this.spdMain_Sheet1.Cells.Get(10, 0).Value = "KAZEI_SIR_CD";
			this.spdMain_Sheet1.Cells.Get(11, 0).Value = "HIKZI_URI_CD";
			this.spdMain_Sheet1.Cells.Get(12, 0).Value = "HIKZI_SIR_CD";
			this.spdMain_Sheet1.Cells.Get(13, 0).Value = "INP_TAN_KBN";
			this.spdMain_Sheet1.Cells.Get(14, 0).Value = "YUKOUZAIKO_KBN";
			this.spdMain_Sheet1.Cells.Get(15, 0).Value = "TOKHIN_TANKA_KBN";
			this.spdMain_Sheet1.Cells.Get(16, 0).Value = "SIRHIN_TANKA_KBN";
			this.spdMain_Sheet1.Cells.Get(17, 0).Value = "USE_SOUKO";
			this.spdMain_Sheet1.Cells.Get(18, 0).Value = "USE_IRISU_CASE";
			this.spdMain_Sheet1.Cells.Get(19, 0).Value = "CHECK_GENKAWARE";
			this.spdMain_Sheet1.Cells.Get(20, 0).Value = "CHECK_ZAIKO";
			this.spdMain_Sheet1.Cells.Get(21, 0).Value = "PRIORITY_YUKOZAIKO";
			this.spdMain_Sheet1.Cells.Get(22, 0).Value = "CHECK_YOSINGAKU";
			this.spdMain_Sheet1.Cells.Get(23, 0).Value = "JYU_YOSHIN_CHECK";
			this.spdMain_Sheet1.Cells.Get(24, 0).Value = "USE_RELAY_SOUKO_HENKO";
			this.spdMain_Sheet1.Cells.Get(25, 0).Value = "USE_NYUKN_KESI";
			this.spdMain_Sheet1.Cells.Get(26, 0).Value = "USE_SHA_KESI";
			this.spdMain_Sheet1.Cells.Get(27, 0).Value = "JYU_USE_MITGENKA";
			this.spdMain_Sheet1.Cells.Get(28, 0).Value = "JYU_USE_DOJIHTU";
			this.spdMain_Sheet1.Cells.Get(29, 0).Value = "URI_AUTO_SYUKKAKBN";
			this.spdMain_Sheet1.Cells.Get(30, 0).Value = "URI_HISSU_JYUNO";
			this.spdMain_Sheet1.Cells.Get(31, 0).Value = "URI_USE_JYUGENKA";
			this.spdMain_Sheet1.Cells.Get(32, 0).Value = "URI_USE_DOJISIR";
			this.spdMain_Sheet1.Cells.Get(33, 0).Value = "HTU_HISSU_JYUNO";
			this.spdMain_Sheet1.Cells.Get(34, 0).Value = "SIR_HISSU_HTUNO";
			this.spdMain_Sheet1.Cells.Get(35, 0).Value = "SIR_AUTO_SYUKKAKBN";
			this.spdMain_Sheet1.Cells.Get(36, 0).Value = "PRD_USE_DOJIHTU";
			this.spdMain_Sheet1.Cells.Get(37, 0).Value = "USE_ZEIDENPYU";
			this.spdMain_Sheet1.Cells.Get(38, 0).Value = "USE_GENKA_TO_TANKA";
			this.spdMain_Sheet1.Cells.Get(39, 0).Value = "TANA_HOU";
			this.spdMain_Sheet1.Cells.Get(40, 0).Value = "CALC_LAST_SIR_TNK";
			this.spdMain_Sheet1.Cells.Get(41, 0).Value = "GENKA_HOU";
			this.spdMain_Sheet1.Cells.Get(42, 0).Value = "ZAIKO_KJN";
			this.spdMain_Sheet1.Cells.Get(43, 0).Value = "SIHAKYOKA_KBN";
			this.spdMain_Sheet1.Cells.Get(44, 0).Value = "KNSK_INIT_JIGYOU";
			this.spdMain_Sheet1.Cells.Get(45, 0).Value = "KNSK_INIT_URI_NOUNYU";
			this.spdMain_Sheet1.Cells.Get(46, 0).Value = "KNSK_INIT_URI_HIN";
			this.spdMain_Sheet1.Cells.Get(47, 0).Value = "KNSK_INIT_SIR_CHOKUSO";
			this.spdMain_Sheet1.Cells.Get(48, 0).Value = "KNSK_INIT_SIR_HIN";
			this.spdMain_Sheet1.Cells.Get(49, 0).Value = "DENPYO_KENSAKU_INIT_ON";
			this.spdMain_Sheet1.Cells.Get(50, 0).Value = "MST_SEARCH_TOP";
			this.spdMain_Sheet1.Cells.Get(51, 0).Value = "DEN_SEARCH_TOP";
			this.spdMain_Sheet1.Cells.Get(52, 0).Value = "HYOJI_SETTEI_TANTO";
			this.spdMain_Sheet1.Cells.Get(53, 0).Value = "MIT_APPROVAL_DENPYO";
			this.spdMain_Sheet1.Cells.Get(54, 0).Value = "JYU_APPROVAL_DENPYO";
			this.spdMain_Sheet1.Cells.Get(55, 0).Value = "URI_APPROVAL_DENPYO";
			this.spdMain_Sheet1.Cells.Get(56, 0).Value = "HTU_APPROVAL_DENPYO";
			this.spdMain_Sheet1.Cells.Get(57, 0).Value = "SIR_APPROVAL_DENPYO";
			this.spdMain_Sheet1.Cells.Get(58, 0).Value = "FB_NYUKIN_FORMAT";
			this.spdMain_Sheet1.Cells.Get(59, 0).Value = "FB_NYUKIN_SEARCH_SEQSK";
			this.spdMain_Sheet1.Cells.Get(60, 0).Value = "FB_NYUKIN_TESURYO_AUTO";
			this.spdMain_Sheet1.Cells.Get(61, 0).Value = "FB_NYUKIN_TESURYO_MIN";
			this.spdMain_Sheet1.Cells.Get(62, 0).Value = "FB_NYUKIN_TESURYO_MAX";
			this.spdMain_Sheet1.Cells.Get(63, 0).Value = "MAIL_PORT";
			this.spdMain_Sheet1.Cells.Get(64, 0).Value = "SMTP_SERVER";
			this.spdMain_Sheet1.Cells.Get(65, 0).Value = "MAIL_SECURITY";
			this.spdMain_Sheet1.Cells.Get(66, 0).Value = "PRD_MAIL_TO";
			this.spdMain_Sheet1.Cells.Get(67, 0).Value = "PRD_KAISO_COUNT";
			this.spdMain_Sheet1.Cells.Get(68, 0).Value = "TANKA_SYOSU_DISP";
			this.spdMain_Sheet1.Cells.Get(69, 0).Value = "SUR_SYOSU_DISP";
			this.spdMain_Sheet1.Cells.Get(70, 0).Value = "JUR_SYOSU_DISP";
			this.spdMain_Sheet1.Cells.Get(71, 0).Value = "KIKAKU_TITLE";
			this.spdMain_Sheet1.Cells.Get(72, 0).Value = "TOKSK_KBN1";
			this.spdMain_Sheet1.Cells.Get(73, 0).Value = "TOKSK_KBN2";
			this.spdMain_Sheet1.Cells.Get(74, 0).Value = "TOKSK_KBN3";
			this.spdMain_Sheet1.Cells.Get(75, 0).Value = "TOKSK_KBN4";
			this.spdMain_Sheet1.Cells.Get(76, 0).Value = "TOKSK_KBN5";
			this.spdMain_Sheet1.Cells.Get(77, 0).Value = "SIRSK_KBN1";
			this.spdMain_Sheet1.Cells.Get(78, 0).Value = "SIRSK_KBN2";
			this.spdMain_Sheet1.Cells.Get(79, 0).Value = "SIRSK_KBN3";
			this.spdMain_Sheet1.Cells.Get(80, 0).Value = "SIRSK_KBN4";
			this.spdMain_Sheet1.Cells.Get(81, 0).Value = "SIRSK_KBN5";
			this.spdMain_Sheet1.Cells.Get(82, 0).Value = "HIN_KBN1";
			this.spdMain_Sheet1.Cells.Get(83, 0).Value = "HIN_KBN2";
			this.spdMain_Sheet1.Cells.Get(84, 0).Value = "HIN_KBN3";
			this.spdMain_Sheet1.Cells.Get(85, 0).Value = "HIN_KBN4";
			this.spdMain_Sheet1.Cells.Get(86, 0).Value = "HIN_KBN5";
			this.spdMain_Sheet1.Cells.Get(87, 0).Value = "HIN_BNR1";
			this.spdMain_Sheet1.Cells.Get(88, 0).Value = "HIN_BNR2";
			this.spdMain_Sheet1.Cells.Get(89, 0).Value = "HIN_BNR3";
			this.spdMain_Sheet1.Cells.Get(90, 0).Value = "HIN_BNR4";
			this.spdMain_Sheet1.Cells.Get(91, 0).Value = "HIN_BNR5";
			this.spdMain_Sheet1.Cells.Get(92, 0).Value = "HIN_BNR6";
			this.spdMain_Sheet1.Cells.Get(93, 0).Value = "ZAIKO_KAISI_YMD";
			this.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
			this.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
			this.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
			this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
			this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "設定値";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "説明";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否";
			this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否";
			this.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
			this.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
			this.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19F;
			this.spdMain_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.Columns.Get(0).Label = "運用設定キー";
			this.spdMain_Sheet1.Columns.Get(0).Width = 214F;
			this.spdMain_Sheet1.Columns.Get(1).Label = "項目名";
			this.spdMain_Sheet1.Columns.Get(1).Width = 231F;
			this.spdMain_Sheet1.Columns.Get(3).Label = "設定値";
			this.spdMain_Sheet1.Columns.Get(3).Width = 275F;
			this.spdMain_Sheet1.Columns.Get(5).Label = "説明";
			this.spdMain_Sheet1.Columns.Get(5).Width = 643F;
			this.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
			this.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdMain_Sheet1.DefaultStyle.Locked = false;
			this.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
			this.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = false;
			this.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
			this.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdMain_Sheet1.FilterBarHeaderStyle.Locked = false;
			this.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
			this.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
			this.spdMain_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.Protect = true;
			this.spdMain_Sheet1.RowHeader.Cells.Get(22, 0).Value = "22";
			this.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = false;
			this.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = false;
			this.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
			this.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.RowHeader.Rows.Get(22).Label = "22";
			this.spdMain_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
			this.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White;
			this.spdMain_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
			this.spdMain_Sheet1.SheetCornerStyle.Locked = false;
			this.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
			this.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
			this.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdMain_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
			//
			//txtItiranDate
			//
			this.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
			this.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.txtItiranDate.Location = new System.Drawing.Point(25, 3);
			this.txtItiranDate.Name = "txtItiranDate";
			this.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtItiranDate.orgMaxValue = "9999/12/31";
			this.txtItiranDate.orgMinValue = "0001/01/01";
			this.txtItiranDate.PromptChar = ' ';
			this.GcShortcut1.SetShortcuts(this.txtItiranDate, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.Space }, new object[] { this.txtItiranDate }, new string[] { "SwitchDropDown" }));
			this.txtItiranDate.Size = new System.Drawing.Size(107, 21);
			this.txtItiranDate.Spin.AllowSpin = false;
			this.txtItiranDate.Spin.SpinOnKeys = false;
			this.txtItiranDate.TabIndex = 0;
			this.txtItiranDate.Value = new System.DateTime(2010, 6, 23, 15, 59, 45, 0);
			//
			//cboItiranCombo
			//
			this.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboItiranCombo.DropDown.AllowResize = false;
			this.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.cboItiranCombo.ListHeaderPane.Visible = false;
			this.cboItiranCombo.Location = new System.Drawing.Point(138, 4);
			this.cboItiranCombo.Name = "cboItiranCombo";
			this.cboItiranCombo.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.GcShortcut1.SetShortcuts(this.cboItiranCombo, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.Space }, new object[] { this.cboItiranCombo }, new string[] { "SwitchDropDown" }));
			this.cboItiranCombo.Size = new System.Drawing.Size(120, 20);
			this.cboItiranCombo.Spin.AllowSpin = false;
			this.cboItiranCombo.Spin.SpinOnKeys = false;
			this.cboItiranCombo.TabIndex = 1;
			//
			//txtItiranStr
			//
			this.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtItiranStr.HighlightText = true;
			this.txtItiranStr.Location = new System.Drawing.Point(270, 4);
			this.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtItiranStr.Name = "txtItiranStr";
			this.txtItiranStr.Size = new System.Drawing.Size(120, 20);
			this.txtItiranStr.TabIndex = 2;
			//
			//txtItiranNum
			//
			this.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtItiranNum.HighlightText = true;
			this.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.txtItiranNum.Location = new System.Drawing.Point(25, 30);
			this.txtItiranNum.Name = "txtItiranNum";
			this.txtItiranNum.orgDisableArrowKeys = false;
			this.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtItiranNum.orgMaxValue = 79228162514264337593543950335M;
			this.txtItiranNum.orgMinValue = -79228162514264337593543950335M;
			this.txtItiranNum.Size = new System.Drawing.Size(120, 20);
			this.txtItiranNum.Spin.AllowSpin = false;
			this.txtItiranNum.Spin.SpinOnKeys = false;
			this.txtItiranNum.TabIndex = 4;
			//
			//pnlDefault
			//
			this.pnlDefault.Controls.Add(this.txtItiranMstCd);
			this.pnlDefault.Controls.Add(this.txtDummy);
			this.pnlDefault.Controls.Add(this.txtItiranDate);
			this.pnlDefault.Controls.Add(this.txtItiranNum);
			this.pnlDefault.Controls.Add(this.cboItiranCombo);
			this.pnlDefault.Controls.Add(this.txtItiranStr);
			this.pnlDefault.Controls.Add(this.spdMain);
			this.pnlDefault.Location = new System.Drawing.Point(164, 396);
			this.pnlDefault.Name = "pnlDefault";
			this.pnlDefault.Size = new System.Drawing.Size(586, 172);
			this.pnlDefault.TabIndex = 20;
			//
			//txtItiranMstCd
			//
			this.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtItiranMstCd.Format = "Aa9#";
			this.txtItiranMstCd.HighlightText = true;
			this.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.txtItiranMstCd.Location = new System.Drawing.Point(34, 61);
			this.txtItiranMstCd.MaxLength = 14;
			this.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtItiranMstCd.Name = "txtItiranMstCd";
			this.txtItiranMstCd.orgInvalidCdClear = false;
			this.txtItiranMstCd.orgLabelNm1 = null;
			this.txtItiranMstCd.orgLabelNm2 = null;
			this.txtItiranMstCd.orgLabelRm = null;
			this.txtItiranMstCd.orgNeedKeyDownSansyo = true;
			this.txtItiranMstCd.orgNeedValidCheck = true;
			this.txtItiranMstCd.orgNeedZaikoYou = false;
			this.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
			this.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
			this.txtItiranMstCd.Size = new System.Drawing.Size(120, 20);
			this.txtItiranMstCd.TabIndex = 5;
			//
			//pnlKaikei
			//
			this.pnlKaikei.AutoScroll = true;
			this.pnlKaikei.Controls.Add(this.grpBugyo);
			this.pnlKaikei.Controls.Add(this.Panel1);
			this.pnlKaikei.Location = new System.Drawing.Point(548, 283);
			this.pnlKaikei.Name = "pnlKaikei";
			this.pnlKaikei.Size = new System.Drawing.Size(700, 440);
			this.pnlKaikei.TabIndex = 21;
			//
			//grpBugyo
			//
			this.grpBugyo.Controls.Add(this.pnlBugyo21);
			this.grpBugyo.Controls.Add(this.pnlBugyoI);
			this.grpBugyo.Dock = System.Windows.Forms.DockStyle.Top;
			this.grpBugyo.Location = new System.Drawing.Point(0, 149);
			this.grpBugyo.Name = "grpBugyo";
			this.grpBugyo.Size = new System.Drawing.Size(700, 286);
			this.grpBugyo.TabIndex = 1;
			this.grpBugyo.TabStop = false;
			this.grpBugyo.Text = "奉行設定";
			//
			//pnlBugyo21
			//
			this.pnlBugyo21.Controls.Add(this.lblTitleBUGYO_21_WAREKI_HOSEI);
			this.pnlBugyo21.Controls.Add(this.lblBUGYO_21_WAREKI_HOSEI);
			this.pnlBugyo21.Controls.Add(this.txtBUGYO_21_WAREKI_HOSEI);
			this.pnlBugyo21.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlBugyo21.Location = new System.Drawing.Point(3, 142);
			this.pnlBugyo21.Name = "pnlBugyo21";
			this.pnlBugyo21.Size = new System.Drawing.Size(694, 49);
			this.pnlBugyo21.TabIndex = 6;
			//
			//lblTitleBUGYO_21_WAREKI_HOSEI
			//
			this.lblTitleBUGYO_21_WAREKI_HOSEI.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_21_WAREKI_HOSEI.Location = new System.Drawing.Point(10, 15);
			this.lblTitleBUGYO_21_WAREKI_HOSEI.Name = "lblTitleBUGYO_21_WAREKI_HOSEI";
			this.lblTitleBUGYO_21_WAREKI_HOSEI.Size = new System.Drawing.Size(132, 19);
			this.lblTitleBUGYO_21_WAREKI_HOSEI.TabIndex = 5;
			this.lblTitleBUGYO_21_WAREKI_HOSEI.Text = "和暦補正値";
			this.lblTitleBUGYO_21_WAREKI_HOSEI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblBUGYO_21_WAREKI_HOSEI
			//
			this.lblBUGYO_21_WAREKI_HOSEI.AutoSize = true;
			this.lblBUGYO_21_WAREKI_HOSEI.Location = new System.Drawing.Point(231, 18);
			this.lblBUGYO_21_WAREKI_HOSEI.Name = "lblBUGYO_21_WAREKI_HOSEI";
			this.lblBUGYO_21_WAREKI_HOSEI.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_21_WAREKI_HOSEI.TabIndex = 6;
			this.lblBUGYO_21_WAREKI_HOSEI.Text = "説明";
			//
			//txtBUGYO_21_WAREKI_HOSEI
			//
			this.txtBUGYO_21_WAREKI_HOSEI.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_21_WAREKI_HOSEI.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_21_WAREKI_HOSEI.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_21_WAREKI_HOSEI.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_21_WAREKI_HOSEI.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_21_WAREKI_HOSEI.HighlightText = true;
			this.txtBUGYO_21_WAREKI_HOSEI.Location = new System.Drawing.Point(141, 15);
			this.txtBUGYO_21_WAREKI_HOSEI.Name = "txtBUGYO_21_WAREKI_HOSEI";
			this.txtBUGYO_21_WAREKI_HOSEI.orgDisableArrowKeys = false;
			this.txtBUGYO_21_WAREKI_HOSEI.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_21_WAREKI_HOSEI.orgMaxValue = 9999M;
			this.txtBUGYO_21_WAREKI_HOSEI.orgMinValue = 1000M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_21_WAREKI_HOSEI, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_21_WAREKI_HOSEI, this.txtBUGYO_21_WAREKI_HOSEI, this.txtBUGYO_21_WAREKI_HOSEI, this.txtBUGYO_21_WAREKI_HOSEI }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_21_WAREKI_HOSEI.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton1 });
			this.txtBUGYO_21_WAREKI_HOSEI.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_21_WAREKI_HOSEI.TabIndex = 7;
			this.txtBUGYO_21_WAREKI_HOSEI.Value = 2000M;
			this.SpinButton1.Name = "SpinButton1";
			//
			//pnlBugyoI
			//
			this.pnlBugyoI.Controls.Add(this.lblTitleBUGYO_I_KETA_KMK_CD);
			this.pnlBugyoI.Controls.Add(this.txtBUGYO_I_KETA_DENNO);
			this.pnlBugyoI.Controls.Add(this.lblBUGYO_I_KETA_DENNO);
			this.pnlBugyoI.Controls.Add(this.lblBUGYO_I_KETA_KMK_CD);
			this.pnlBugyoI.Controls.Add(this.lblTitleBUGYO_I_KETA_DENNO);
			this.pnlBugyoI.Controls.Add(this.txtBUGYO_I_KETA_KMK_CD);
			this.pnlBugyoI.Controls.Add(this.txtBUGYO_I_KETA_TORSK_CD);
			this.pnlBugyoI.Controls.Add(this.lblTitleBUGYO_I_KETA_HJO_CD);
			this.pnlBugyoI.Controls.Add(this.lblBUGYO_I_KETA_TORSK_CD);
			this.pnlBugyoI.Controls.Add(this.lblBUGYO_I_KETA_HJO_CD);
			this.pnlBugyoI.Controls.Add(this.lblTitleBUGYO_I_KETA_TORSK_CD);
			this.pnlBugyoI.Controls.Add(this.txtBUGYO_I_KETA_HJO_CD);
			this.pnlBugyoI.Controls.Add(this.txtBUGYO_I_KETA_BMN_CD);
			this.pnlBugyoI.Controls.Add(this.lblTitleBUGYO_I_KETA_BMN_CD);
			this.pnlBugyoI.Controls.Add(this.lblBUGYO_I_KETA_BMN_CD);
			this.pnlBugyoI.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlBugyoI.Location = new System.Drawing.Point(3, 16);
			this.pnlBugyoI.Name = "pnlBugyoI";
			this.pnlBugyoI.Size = new System.Drawing.Size(694, 126);
			this.pnlBugyoI.TabIndex = 7;
			//
			//lblTitleBUGYO_I_KETA_KMK_CD
			//
			this.lblTitleBUGYO_I_KETA_KMK_CD.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_I_KETA_KMK_CD.Location = new System.Drawing.Point(10, 4);
			this.lblTitleBUGYO_I_KETA_KMK_CD.Name = "lblTitleBUGYO_I_KETA_KMK_CD";
			this.lblTitleBUGYO_I_KETA_KMK_CD.Size = new System.Drawing.Size(157, 19);
			this.lblTitleBUGYO_I_KETA_KMK_CD.TabIndex = 8;
			this.lblTitleBUGYO_I_KETA_KMK_CD.Text = "勘定科目コード桁数";
			this.lblTitleBUGYO_I_KETA_KMK_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//txtBUGYO_I_KETA_DENNO
			//
			this.txtBUGYO_I_KETA_DENNO.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_I_KETA_DENNO.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_I_KETA_DENNO.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_I_KETA_DENNO.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_I_KETA_DENNO.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_I_KETA_DENNO.HighlightText = true;
			this.txtBUGYO_I_KETA_DENNO.Location = new System.Drawing.Point(167, 95);
			this.txtBUGYO_I_KETA_DENNO.Name = "txtBUGYO_I_KETA_DENNO";
			this.txtBUGYO_I_KETA_DENNO.orgDisableArrowKeys = false;
			this.txtBUGYO_I_KETA_DENNO.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_I_KETA_DENNO.orgMaxValue = 15M;
			this.txtBUGYO_I_KETA_DENNO.orgMinValue = 6M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_I_KETA_DENNO, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_I_KETA_DENNO, this.txtBUGYO_I_KETA_DENNO, this.txtBUGYO_I_KETA_DENNO, this.txtBUGYO_I_KETA_DENNO }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_I_KETA_DENNO.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton6 });
			this.txtBUGYO_I_KETA_DENNO.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_I_KETA_DENNO.TabIndex = 22;
			this.txtBUGYO_I_KETA_DENNO.Value = 2000M;
			this.SpinButton6.Name = "SpinButton6";
			//
			//lblBUGYO_I_KETA_DENNO
			//
			this.lblBUGYO_I_KETA_DENNO.AutoSize = true;
			this.lblBUGYO_I_KETA_DENNO.Location = new System.Drawing.Point(257, 98);
			this.lblBUGYO_I_KETA_DENNO.Name = "lblBUGYO_I_KETA_DENNO";
			this.lblBUGYO_I_KETA_DENNO.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_I_KETA_DENNO.TabIndex = 21;
			this.lblBUGYO_I_KETA_DENNO.Text = "説明";
			//
			//lblBUGYO_I_KETA_KMK_CD
			//
			this.lblBUGYO_I_KETA_KMK_CD.AutoSize = true;
			this.lblBUGYO_I_KETA_KMK_CD.Location = new System.Drawing.Point(257, 7);
			this.lblBUGYO_I_KETA_KMK_CD.Name = "lblBUGYO_I_KETA_KMK_CD";
			this.lblBUGYO_I_KETA_KMK_CD.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_I_KETA_KMK_CD.TabIndex = 9;
			this.lblBUGYO_I_KETA_KMK_CD.Text = "説明";
			//
			//lblTitleBUGYO_I_KETA_DENNO
			//
			this.lblTitleBUGYO_I_KETA_DENNO.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_I_KETA_DENNO.Location = new System.Drawing.Point(10, 95);
			this.lblTitleBUGYO_I_KETA_DENNO.Name = "lblTitleBUGYO_I_KETA_DENNO";
			this.lblTitleBUGYO_I_KETA_DENNO.Size = new System.Drawing.Size(157, 19);
			this.lblTitleBUGYO_I_KETA_DENNO.TabIndex = 20;
			this.lblTitleBUGYO_I_KETA_DENNO.Text = "伝票No桁数";
			this.lblTitleBUGYO_I_KETA_DENNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//txtBUGYO_I_KETA_KMK_CD
			//
			this.txtBUGYO_I_KETA_KMK_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_I_KETA_KMK_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_I_KETA_KMK_CD.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_I_KETA_KMK_CD.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_I_KETA_KMK_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_I_KETA_KMK_CD.HighlightText = true;
			this.txtBUGYO_I_KETA_KMK_CD.Location = new System.Drawing.Point(167, 4);
			this.txtBUGYO_I_KETA_KMK_CD.Name = "txtBUGYO_I_KETA_KMK_CD";
			this.txtBUGYO_I_KETA_KMK_CD.orgDisableArrowKeys = false;
			this.txtBUGYO_I_KETA_KMK_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_I_KETA_KMK_CD.orgMaxValue = 4M;
			this.txtBUGYO_I_KETA_KMK_CD.orgMinValue = 3M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_I_KETA_KMK_CD, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_I_KETA_KMK_CD, this.txtBUGYO_I_KETA_KMK_CD, this.txtBUGYO_I_KETA_KMK_CD, this.txtBUGYO_I_KETA_KMK_CD }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_I_KETA_KMK_CD.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton2 });
			this.txtBUGYO_I_KETA_KMK_CD.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_I_KETA_KMK_CD.TabIndex = 10;
			this.txtBUGYO_I_KETA_KMK_CD.Value = 2000M;
			this.SpinButton2.Name = "SpinButton2";
			//
			//txtBUGYO_I_KETA_TORSK_CD
			//
			this.txtBUGYO_I_KETA_TORSK_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_I_KETA_TORSK_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_I_KETA_TORSK_CD.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_I_KETA_TORSK_CD.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_I_KETA_TORSK_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_I_KETA_TORSK_CD.HighlightText = true;
			this.txtBUGYO_I_KETA_TORSK_CD.Location = new System.Drawing.Point(167, 72);
			this.txtBUGYO_I_KETA_TORSK_CD.Name = "txtBUGYO_I_KETA_TORSK_CD";
			this.txtBUGYO_I_KETA_TORSK_CD.orgDisableArrowKeys = false;
			this.txtBUGYO_I_KETA_TORSK_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_I_KETA_TORSK_CD.orgMaxValue = 13M;
			this.txtBUGYO_I_KETA_TORSK_CD.orgMinValue = 1M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_I_KETA_TORSK_CD, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_I_KETA_TORSK_CD, this.txtBUGYO_I_KETA_TORSK_CD, this.txtBUGYO_I_KETA_TORSK_CD, this.txtBUGYO_I_KETA_TORSK_CD }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_I_KETA_TORSK_CD.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton5 });
			this.txtBUGYO_I_KETA_TORSK_CD.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_I_KETA_TORSK_CD.TabIndex = 19;
			this.txtBUGYO_I_KETA_TORSK_CD.Value = 2000M;
			this.SpinButton5.Name = "SpinButton5";
			//
			//lblTitleBUGYO_I_KETA_HJO_CD
			//
			this.lblTitleBUGYO_I_KETA_HJO_CD.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_I_KETA_HJO_CD.Location = new System.Drawing.Point(10, 26);
			this.lblTitleBUGYO_I_KETA_HJO_CD.Name = "lblTitleBUGYO_I_KETA_HJO_CD";
			this.lblTitleBUGYO_I_KETA_HJO_CD.Size = new System.Drawing.Size(157, 19);
			this.lblTitleBUGYO_I_KETA_HJO_CD.TabIndex = 11;
			this.lblTitleBUGYO_I_KETA_HJO_CD.Text = "補助科目コード桁数";
			this.lblTitleBUGYO_I_KETA_HJO_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblBUGYO_I_KETA_TORSK_CD
			//
			this.lblBUGYO_I_KETA_TORSK_CD.AutoSize = true;
			this.lblBUGYO_I_KETA_TORSK_CD.Location = new System.Drawing.Point(257, 75);
			this.lblBUGYO_I_KETA_TORSK_CD.Name = "lblBUGYO_I_KETA_TORSK_CD";
			this.lblBUGYO_I_KETA_TORSK_CD.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_I_KETA_TORSK_CD.TabIndex = 18;
			this.lblBUGYO_I_KETA_TORSK_CD.Text = "説明";
			//
			//lblBUGYO_I_KETA_HJO_CD
			//
			this.lblBUGYO_I_KETA_HJO_CD.AutoSize = true;
			this.lblBUGYO_I_KETA_HJO_CD.Location = new System.Drawing.Point(257, 29);
			this.lblBUGYO_I_KETA_HJO_CD.Name = "lblBUGYO_I_KETA_HJO_CD";
			this.lblBUGYO_I_KETA_HJO_CD.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_I_KETA_HJO_CD.TabIndex = 12;
			this.lblBUGYO_I_KETA_HJO_CD.Text = "説明";
			//
			//lblTitleBUGYO_I_KETA_TORSK_CD
			//
			this.lblTitleBUGYO_I_KETA_TORSK_CD.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_I_KETA_TORSK_CD.Location = new System.Drawing.Point(10, 72);
			this.lblTitleBUGYO_I_KETA_TORSK_CD.Name = "lblTitleBUGYO_I_KETA_TORSK_CD";
			this.lblTitleBUGYO_I_KETA_TORSK_CD.Size = new System.Drawing.Size(157, 19);
			this.lblTitleBUGYO_I_KETA_TORSK_CD.TabIndex = 17;
			this.lblTitleBUGYO_I_KETA_TORSK_CD.Text = "取引先コード桁数";
			this.lblTitleBUGYO_I_KETA_TORSK_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//txtBUGYO_I_KETA_HJO_CD
			//
			this.txtBUGYO_I_KETA_HJO_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_I_KETA_HJO_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_I_KETA_HJO_CD.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_I_KETA_HJO_CD.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_I_KETA_HJO_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_I_KETA_HJO_CD.HighlightText = true;
			this.txtBUGYO_I_KETA_HJO_CD.Location = new System.Drawing.Point(167, 26);
			this.txtBUGYO_I_KETA_HJO_CD.Name = "txtBUGYO_I_KETA_HJO_CD";
			this.txtBUGYO_I_KETA_HJO_CD.orgDisableArrowKeys = false;
			this.txtBUGYO_I_KETA_HJO_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_I_KETA_HJO_CD.orgMaxValue = 4M;
			this.txtBUGYO_I_KETA_HJO_CD.orgMinValue = 1M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_I_KETA_HJO_CD, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_I_KETA_HJO_CD, this.txtBUGYO_I_KETA_HJO_CD, this.txtBUGYO_I_KETA_HJO_CD, this.txtBUGYO_I_KETA_HJO_CD }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_I_KETA_HJO_CD.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton3 });
			this.txtBUGYO_I_KETA_HJO_CD.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_I_KETA_HJO_CD.TabIndex = 13;
			this.txtBUGYO_I_KETA_HJO_CD.Value = 2000M;
			this.SpinButton3.Name = "SpinButton3";
			//
			//txtBUGYO_I_KETA_BMN_CD
			//
			this.txtBUGYO_I_KETA_BMN_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtBUGYO_I_KETA_BMN_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtBUGYO_I_KETA_BMN_CD.Fields.IntegerPart.GroupSeparator = '\0';
			this.txtBUGYO_I_KETA_BMN_CD.Fields.IntegerPart.MinDigits = 1;
			this.txtBUGYO_I_KETA_BMN_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtBUGYO_I_KETA_BMN_CD.HighlightText = true;
			this.txtBUGYO_I_KETA_BMN_CD.Location = new System.Drawing.Point(167, 49);
			this.txtBUGYO_I_KETA_BMN_CD.Name = "txtBUGYO_I_KETA_BMN_CD";
			this.txtBUGYO_I_KETA_BMN_CD.orgDisableArrowKeys = false;
			this.txtBUGYO_I_KETA_BMN_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetValue;
			this.txtBUGYO_I_KETA_BMN_CD.orgMaxValue = 4M;
			this.txtBUGYO_I_KETA_BMN_CD.orgMinValue = 1M;
			this.GcShortcut1.SetShortcuts(this.txtBUGYO_I_KETA_BMN_CD, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Control }, new object[] { this.txtBUGYO_I_KETA_BMN_CD, this.txtBUGYO_I_KETA_BMN_CD, this.txtBUGYO_I_KETA_BMN_CD, this.txtBUGYO_I_KETA_BMN_CD }, new string[] { "SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue" }));
			this.txtBUGYO_I_KETA_BMN_CD.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { this.SpinButton4 });
			this.txtBUGYO_I_KETA_BMN_CD.Size = new System.Drawing.Size(84, 19);
			this.txtBUGYO_I_KETA_BMN_CD.TabIndex = 16;
			this.txtBUGYO_I_KETA_BMN_CD.Value = 2000M;
			this.SpinButton4.Name = "SpinButton4";
			//
			//lblTitleBUGYO_I_KETA_BMN_CD
			//
			this.lblTitleBUGYO_I_KETA_BMN_CD.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBUGYO_I_KETA_BMN_CD.Location = new System.Drawing.Point(10, 49);
			this.lblTitleBUGYO_I_KETA_BMN_CD.Name = "lblTitleBUGYO_I_KETA_BMN_CD";
			this.lblTitleBUGYO_I_KETA_BMN_CD.Size = new System.Drawing.Size(157, 19);
			this.lblTitleBUGYO_I_KETA_BMN_CD.TabIndex = 14;
			this.lblTitleBUGYO_I_KETA_BMN_CD.Text = "部門コード桁数";
			this.lblTitleBUGYO_I_KETA_BMN_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblBUGYO_I_KETA_BMN_CD
			//
			this.lblBUGYO_I_KETA_BMN_CD.AutoSize = true;
			this.lblBUGYO_I_KETA_BMN_CD.Location = new System.Drawing.Point(257, 52);
			this.lblBUGYO_I_KETA_BMN_CD.Name = "lblBUGYO_I_KETA_BMN_CD";
			this.lblBUGYO_I_KETA_BMN_CD.Size = new System.Drawing.Size(35, 13);
			this.lblBUGYO_I_KETA_BMN_CD.TabIndex = 15;
			this.lblBUGYO_I_KETA_BMN_CD.Text = "説明";
			//
			//Panel1
			//
			this.Panel1.Controls.Add(this.lblTitleKAIKEI_SOFT);
			this.Panel1.Controls.Add(this.cboKAIKEI_SOFT);
			this.Panel1.Controls.Add(this.lblTitleTENKIKYOKA_KBN);
			this.Panel1.Controls.Add(this.lblKAIKEI_SOFT);
			this.Panel1.Controls.Add(this.lblTitleAKAKUROTENKI_KBN);
			this.Panel1.Controls.Add(this.lblSIWAKE_BMN);
			this.Panel1.Controls.Add(this.cboTENKIKYOKA_KBN);
			this.Panel1.Controls.Add(this.lblAKAKUROTENKI_KBN);
			this.Panel1.Controls.Add(this.lblTitleSIWAKE_BMN);
			this.Panel1.Controls.Add(this.lblTENKIKYOKA_KBN);
			this.Panel1.Controls.Add(this.cboAKAKUROTENKI_KBN);
			this.Panel1.Controls.Add(this.cboSIWAKE_BMN);
			this.Panel1.Controls.Add(this.spdHyoji);
			this.Panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.Panel1.Location = new System.Drawing.Point(0, 0);
			this.Panel1.Name = "Panel1";
			this.Panel1.Size = new System.Drawing.Size(700, 149);
			this.Panel1.TabIndex = 0;
			//
			//lblTitleKAIKEI_SOFT
			//
			this.lblTitleKAIKEI_SOFT.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleKAIKEI_SOFT.Location = new System.Drawing.Point(15, 20);
			this.lblTitleKAIKEI_SOFT.Name = "lblTitleKAIKEI_SOFT";
			this.lblTitleKAIKEI_SOFT.Size = new System.Drawing.Size(132, 19);
			this.lblTitleKAIKEI_SOFT.TabIndex = 1;
			this.lblTitleKAIKEI_SOFT.Text = "連動会計ソフト";
			this.lblTitleKAIKEI_SOFT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//cboKAIKEI_SOFT
			//
			this.cboKAIKEI_SOFT.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboKAIKEI_SOFT.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboKAIKEI_SOFT.DropDown.AllowResize = false;
			this.cboKAIKEI_SOFT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboKAIKEI_SOFT.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboKAIKEI_SOFT.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.cboKAIKEI_SOFT.ListHeaderPane.Visible = false;
			this.cboKAIKEI_SOFT.Location = new System.Drawing.Point(147, 20);
			this.cboKAIKEI_SOFT.Name = "cboKAIKEI_SOFT";
			this.cboKAIKEI_SOFT.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboKAIKEI_SOFT.Size = new System.Drawing.Size(120, 19);
			this.cboKAIKEI_SOFT.TabIndex = 0;
			//
			//lblTitleTENKIKYOKA_KBN
			//
			this.lblTitleTENKIKYOKA_KBN.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleTENKIKYOKA_KBN.Location = new System.Drawing.Point(15, 110);
			this.lblTitleTENKIKYOKA_KBN.Name = "lblTitleTENKIKYOKA_KBN";
			this.lblTitleTENKIKYOKA_KBN.Size = new System.Drawing.Size(132, 19);
			this.lblTitleTENKIKYOKA_KBN.TabIndex = 1;
			this.lblTitleTENKIKYOKA_KBN.Text = "転記済修正";
			this.lblTitleTENKIKYOKA_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblKAIKEI_SOFT
			//
			this.lblKAIKEI_SOFT.AutoSize = true;
			this.lblKAIKEI_SOFT.Location = new System.Drawing.Point(273, 23);
			this.lblKAIKEI_SOFT.Name = "lblKAIKEI_SOFT";
			this.lblKAIKEI_SOFT.Size = new System.Drawing.Size(35, 13);
			this.lblKAIKEI_SOFT.TabIndex = 1;
			this.lblKAIKEI_SOFT.Text = "説明";
			//
			//lblTitleAKAKUROTENKI_KBN
			//
			this.lblTitleAKAKUROTENKI_KBN.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleAKAKUROTENKI_KBN.Location = new System.Drawing.Point(15, 80);
			this.lblTitleAKAKUROTENKI_KBN.Name = "lblTitleAKAKUROTENKI_KBN";
			this.lblTitleAKAKUROTENKI_KBN.Size = new System.Drawing.Size(132, 19);
			this.lblTitleAKAKUROTENKI_KBN.TabIndex = 1;
			this.lblTitleAKAKUROTENKI_KBN.Text = "赤黒転記する";
			this.lblTitleAKAKUROTENKI_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblSIWAKE_BMN
			//
			this.lblSIWAKE_BMN.AutoSize = true;
			this.lblSIWAKE_BMN.Location = new System.Drawing.Point(273, 53);
			this.lblSIWAKE_BMN.Name = "lblSIWAKE_BMN";
			this.lblSIWAKE_BMN.Size = new System.Drawing.Size(35, 13);
			this.lblSIWAKE_BMN.TabIndex = 1;
			this.lblSIWAKE_BMN.Text = "説明";
			//
			//cboTENKIKYOKA_KBN
			//
			this.cboTENKIKYOKA_KBN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboTENKIKYOKA_KBN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboTENKIKYOKA_KBN.DropDown.AllowResize = false;
			this.cboTENKIKYOKA_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboTENKIKYOKA_KBN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboTENKIKYOKA_KBN.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem33.Value = "しない";
			listItem17.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem33 });
			listItem17.Tag = "0";
			subItem34.Value = "する";
			listItem18.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem34 });
			listItem18.Tag = "1";
			this.cboTENKIKYOKA_KBN.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem17, listItem18 });
			this.cboTENKIKYOKA_KBN.ListHeaderPane.Visible = false;
			this.cboTENKIKYOKA_KBN.Location = new System.Drawing.Point(147, 110);
			this.cboTENKIKYOKA_KBN.Name = "cboTENKIKYOKA_KBN";
			this.cboTENKIKYOKA_KBN.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboTENKIKYOKA_KBN.Size = new System.Drawing.Size(120, 19);
			this.cboTENKIKYOKA_KBN.TabIndex = 3;
			//
			//lblAKAKUROTENKI_KBN
			//
			this.lblAKAKUROTENKI_KBN.AutoSize = true;
			this.lblAKAKUROTENKI_KBN.Location = new System.Drawing.Point(273, 83);
			this.lblAKAKUROTENKI_KBN.Name = "lblAKAKUROTENKI_KBN";
			this.lblAKAKUROTENKI_KBN.Size = new System.Drawing.Size(35, 13);
			this.lblAKAKUROTENKI_KBN.TabIndex = 1;
			this.lblAKAKUROTENKI_KBN.Text = "説明";
			//
			//lblTitleSIWAKE_BMN
			//
			this.lblTitleSIWAKE_BMN.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleSIWAKE_BMN.Location = new System.Drawing.Point(15, 50);
			this.lblTitleSIWAKE_BMN.Name = "lblTitleSIWAKE_BMN";
			this.lblTitleSIWAKE_BMN.Size = new System.Drawing.Size(132, 19);
			this.lblTitleSIWAKE_BMN.TabIndex = 1;
			this.lblTitleSIWAKE_BMN.Text = "仕訳部門使用";
			this.lblTitleSIWAKE_BMN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTENKIKYOKA_KBN
			//
			this.lblTENKIKYOKA_KBN.AutoSize = true;
			this.lblTENKIKYOKA_KBN.Location = new System.Drawing.Point(273, 113);
			this.lblTENKIKYOKA_KBN.Name = "lblTENKIKYOKA_KBN";
			this.lblTENKIKYOKA_KBN.Size = new System.Drawing.Size(35, 13);
			this.lblTENKIKYOKA_KBN.TabIndex = 1;
			this.lblTENKIKYOKA_KBN.Text = "説明";
			//
			//cboAKAKUROTENKI_KBN
			//
			this.cboAKAKUROTENKI_KBN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboAKAKUROTENKI_KBN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboAKAKUROTENKI_KBN.DropDown.AllowResize = false;
			this.cboAKAKUROTENKI_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboAKAKUROTENKI_KBN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboAKAKUROTENKI_KBN.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem35.Value = "しない";
			listItem19.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem35 });
			listItem19.Tag = "0";
			subItem36.Value = "する";
			listItem20.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem36 });
			listItem20.Tag = "1";
			this.cboAKAKUROTENKI_KBN.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem19, listItem20 });
			this.cboAKAKUROTENKI_KBN.ListHeaderPane.Visible = false;
			this.cboAKAKUROTENKI_KBN.Location = new System.Drawing.Point(147, 80);
			this.cboAKAKUROTENKI_KBN.Name = "cboAKAKUROTENKI_KBN";
			this.cboAKAKUROTENKI_KBN.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboAKAKUROTENKI_KBN.Size = new System.Drawing.Size(120, 19);
			this.cboAKAKUROTENKI_KBN.TabIndex = 2;
			//
			//cboSIWAKE_BMN
			//
			this.cboSIWAKE_BMN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboSIWAKE_BMN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboSIWAKE_BMN.DropDown.AllowResize = false;
			this.cboSIWAKE_BMN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboSIWAKE_BMN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboSIWAKE_BMN.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem37.Value = "しない";
			listItem21.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem37 });
			listItem21.Tag = "0";
			subItem38.Value = "する";
			listItem22.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem38 });
			listItem22.Tag = "1";
			this.cboSIWAKE_BMN.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem21, listItem22 });
			this.cboSIWAKE_BMN.ListHeaderPane.Visible = false;
			this.cboSIWAKE_BMN.Location = new System.Drawing.Point(147, 50);
			this.cboSIWAKE_BMN.Name = "cboSIWAKE_BMN";
			this.cboSIWAKE_BMN.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboSIWAKE_BMN.Size = new System.Drawing.Size(120, 19);
			this.cboSIWAKE_BMN.TabIndex = 1;
			//
			//spdHyoji
			//
			this.spdHyoji.AccessibleDescription = "FpSpread2, Sheet1, Row 0, Column 0, SEIQ_SIM_YMD";
			this.spdHyoji.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(245)))), ((int)(((byte)(240)))));
			this.spdHyoji.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.spdHyoji.Location = new System.Drawing.Point(-43, -7);
			this.spdHyoji.Name = "spdHyoji";
			this.spdHyoji.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.spdHyoji.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { this.spdHyoji_Sheet1 });
			this.spdHyoji.Size = new System.Drawing.Size(737, 344);
			this.spdHyoji.TabIndex = 0;
			this.spdHyoji.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded;
			this.spdHyoji.Visible = false;
			//
			//spdHyoji_Sheet1
			//
			this.spdHyoji_Sheet1.Reset();
			this.spdHyoji_Sheet1.SheetName = "Sheet1";
			this.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
			this.spdHyoji_Sheet1.RowCount = 4;
			this.spdHyoji_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
			this.spdHyoji_Sheet1.Cells.Get(0, 0).Value = "SEIQ_SIM_YMD";
			this.spdHyoji_Sheet1.Cells.Get(1, 0).Value = "SHA_SIM_YMD";
			this.spdHyoji_Sheet1.Cells.Get(2, 0).Value = "DLT_LOG_YMD";
			this.spdHyoji_Sheet1.Cells.Get(3, 0).Value = "DLT_SETL_YMD";
			this.spdHyoji_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
			this.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
			this.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "設定値";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "説明";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否";
			this.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否";
			this.spdHyoji_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
			this.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
			this.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.ColumnHeader.Rows.Get(0).Height = 19F;
			this.spdHyoji_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.Columns.Get(0).Label = "運用設定キー";
			this.spdHyoji_Sheet1.Columns.Get(0).Width = 214F;
			this.spdHyoji_Sheet1.Columns.Get(1).Label = "項目名";
			this.spdHyoji_Sheet1.Columns.Get(1).Width = 232F;
			this.spdHyoji_Sheet1.Columns.Get(3).Label = "設定値";
			this.spdHyoji_Sheet1.Columns.Get(3).Width = 175F;
			this.spdHyoji_Sheet1.Columns.Get(5).Label = "説明";
			this.spdHyoji_Sheet1.Columns.Get(5).Width = 643F;
			this.spdHyoji_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
			this.spdHyoji_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdHyoji_Sheet1.DefaultStyle.Locked = false;
			this.spdHyoji_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
			this.spdHyoji_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.FilterBar.DefaultStyle.Locked = false;
			this.spdHyoji_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
			this.spdHyoji_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
			this.spdHyoji_Sheet1.FilterBarHeaderStyle.Locked = false;
			this.spdHyoji_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
			this.spdHyoji_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
			this.spdHyoji_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
			this.spdHyoji_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.Protect = true;
			this.spdHyoji_Sheet1.RowHeader.Columns.Default.Resizable = false;
			this.spdHyoji_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdHyoji_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
			this.spdHyoji_Sheet1.RowHeader.DefaultStyle.Locked = false;
			this.spdHyoji_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
			this.spdHyoji_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
			this.spdHyoji_Sheet1.SelectionForeColor = System.Drawing.Color.White;
			this.spdHyoji_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.spdHyoji_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
			this.spdHyoji_Sheet1.SheetCornerStyle.Locked = false;
			this.spdHyoji_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
			this.spdHyoji_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
			this.spdHyoji_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))));
			this.spdHyoji_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off;
			this.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
			//
			//pnlHyoji
			//
			this.pnlHyoji.AutoScroll = true;
			this.pnlHyoji.Controls.Add(this.Label27);
			this.pnlHyoji.Controls.Add(this.lblWEB_REPORT_OP_DBUserNm);
			this.pnlHyoji.Controls.Add(this.txtWEB_REPORT_OP_DBUserNm);
			this.pnlHyoji.Controls.Add(this.lblTitleWEB_REPORT_OP_DBUserNm);
			this.pnlHyoji.Controls.Add(this.lblWEB_REPORT_OP_DBNm);
			this.pnlHyoji.Controls.Add(this.txtWEB_REPORT_OP_DBNm);
			this.pnlHyoji.Controls.Add(this.lblTitleWEB_REPORT_OP_DBNm);
			this.pnlHyoji.Controls.Add(this.lblWEB_REPORT_OP_ServerNm);
			this.pnlHyoji.Controls.Add(this.txtWEB_REPORT_OP_ServerNm);
			this.pnlHyoji.Controls.Add(this.lblTitleWEB_REPORT_OP_ServerNm);
			this.pnlHyoji.Controls.Add(this.lblWEB_REPORT_OP_KeiyakuId);
			this.pnlHyoji.Controls.Add(this.txtWEB_REPORT_OP_KeiyakuId);
			this.pnlHyoji.Controls.Add(this.lblTitleWEB_REPORT_OP_KeiyakuId);
			this.pnlHyoji.Controls.Add(this.lblWEB_REPORT_OPTION);
			this.pnlHyoji.Controls.Add(this.cboWEB_REPORT_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleWEB_REPORT_OPTION);
			this.pnlHyoji.Controls.Add(this.lblOpelogSaveMo);
			this.pnlHyoji.Controls.Add(this.Label6);
			this.pnlHyoji.Controls.Add(this.txtOpelogSaveMo);
			this.pnlHyoji.Controls.Add(this.lblTitleOpelogSaveMo);
			this.pnlHyoji.Controls.Add(this.lblFAQ_Url);
			this.pnlHyoji.Controls.Add(this.txtFAQ_UserId);
			this.pnlHyoji.Controls.Add(this.txtFAQ_VerNo);
			this.pnlHyoji.Controls.Add(this.lblSYOUNIN_OPTION);
			this.pnlHyoji.Controls.Add(this.Label3);
			this.pnlHyoji.Controls.Add(this.Label12);
			this.pnlHyoji.Controls.Add(this.lblGAIKOKU_RIYO);
			this.pnlHyoji.Controls.Add(this.lblTEIKI_URI_OPTION);
			this.pnlHyoji.Controls.Add(this.lblFB_HIKI_NYUKIN_OPTION);
			this.pnlHyoji.Controls.Add(this.lblBTOB_OPTION);
			this.pnlHyoji.Controls.Add(this.lblMIHARAI_OPTION);
			this.pnlHyoji.Controls.Add(this.cboGAIKOKU_RIYO);
			this.pnlHyoji.Controls.Add(this.cboTEIKI_URI_OPTION);
			this.pnlHyoji.Controls.Add(this.cboFB_HIKI_NYUKIN_OPTION);
			this.pnlHyoji.Controls.Add(this.cboBTOB_OPTION);
			this.pnlHyoji.Controls.Add(this.cboMIHARAI_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleGAIKOKU_RIYO);
			this.pnlHyoji.Controls.Add(this.lblTitleFAQ_UserId);
			this.pnlHyoji.Controls.Add(this.lblTitleFAQ_Url);
			this.pnlHyoji.Controls.Add(this.lblTitleFAQ_VerNo);
			this.pnlHyoji.Controls.Add(this.lblTitleTEIKI_URI_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleFB_HIKI_NYUKIN_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleBTOB_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleMIHARAI_OPTION);
			this.pnlHyoji.Controls.Add(this.cboSYOUNIN_OPTION);
			this.pnlHyoji.Controls.Add(this.lblTitleSYOUNIN_OPTION);
			this.pnlHyoji.Location = new System.Drawing.Point(15, 52);
			this.pnlHyoji.Name = "pnlHyoji";
			this.pnlHyoji.Size = new System.Drawing.Size(507, 472);
			this.pnlHyoji.TabIndex = 22;
			//
			//Label27
			//
			this.Label27.AutoSize = true;
			this.Label27.Location = new System.Drawing.Point(25, 327);
			this.Label27.Name = "Label27";
			this.Label27.Size = new System.Drawing.Size(140, 13);
			this.Label27.TabIndex = 52;
			this.Label27.Text = "WebReportオプション";
			//
			//lblWEB_REPORT_OP_DBUserNm
			//
			this.lblWEB_REPORT_OP_DBUserNm.AutoSize = true;
			this.lblWEB_REPORT_OP_DBUserNm.Location = new System.Drawing.Point(457, 438);
			this.lblWEB_REPORT_OP_DBUserNm.Name = "lblWEB_REPORT_OP_DBUserNm";
			this.lblWEB_REPORT_OP_DBUserNm.Size = new System.Drawing.Size(35, 13);
			this.lblWEB_REPORT_OP_DBUserNm.TabIndex = 51;
			this.lblWEB_REPORT_OP_DBUserNm.Text = "説明";
			//
			//txtWEB_REPORT_OP_DBUserNm
			//
			this.txtWEB_REPORT_OP_DBUserNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtWEB_REPORT_OP_DBUserNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtWEB_REPORT_OP_DBUserNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtWEB_REPORT_OP_DBUserNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtWEB_REPORT_OP_DBUserNm.DropDown.AllowDrop = false;
			this.txtWEB_REPORT_OP_DBUserNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtWEB_REPORT_OP_DBUserNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtWEB_REPORT_OP_DBUserNm.Format = "Aa9#";
			this.txtWEB_REPORT_OP_DBUserNm.HighlightText = true;
			this.txtWEB_REPORT_OP_DBUserNm.Location = new System.Drawing.Point(212, 435);
			this.txtWEB_REPORT_OP_DBUserNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtWEB_REPORT_OP_DBUserNm.Name = "txtWEB_REPORT_OP_DBUserNm";
			this.GcShortcut1.SetShortcuts(this.txtWEB_REPORT_OP_DBUserNm, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtWEB_REPORT_OP_DBUserNm }, new string[] { "ShortcutClear" }));
			this.txtWEB_REPORT_OP_DBUserNm.Size = new System.Drawing.Size(239, 19);
			this.txtWEB_REPORT_OP_DBUserNm.TabIndex = 49;
			//
			//lblTitleWEB_REPORT_OP_DBUserNm
			//
			this.lblTitleWEB_REPORT_OP_DBUserNm.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleWEB_REPORT_OP_DBUserNm.Location = new System.Drawing.Point(25, 435);
			this.lblTitleWEB_REPORT_OP_DBUserNm.Name = "lblTitleWEB_REPORT_OP_DBUserNm";
			this.lblTitleWEB_REPORT_OP_DBUserNm.Size = new System.Drawing.Size(186, 19);
			this.lblTitleWEB_REPORT_OP_DBUserNm.TabIndex = 48;
			this.lblTitleWEB_REPORT_OP_DBUserNm.Text = "WebReportDBアカウント名";
			this.lblTitleWEB_REPORT_OP_DBUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblWEB_REPORT_OP_DBNm
			//
			this.lblWEB_REPORT_OP_DBNm.AutoSize = true;
			this.lblWEB_REPORT_OP_DBNm.Location = new System.Drawing.Point(457, 415);
			this.lblWEB_REPORT_OP_DBNm.Name = "lblWEB_REPORT_OP_DBNm";
			this.lblWEB_REPORT_OP_DBNm.Size = new System.Drawing.Size(35, 13);
			this.lblWEB_REPORT_OP_DBNm.TabIndex = 47;
			this.lblWEB_REPORT_OP_DBNm.Text = "説明";
			//
			//txtWEB_REPORT_OP_DBNm
			//
			this.txtWEB_REPORT_OP_DBNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtWEB_REPORT_OP_DBNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtWEB_REPORT_OP_DBNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtWEB_REPORT_OP_DBNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtWEB_REPORT_OP_DBNm.DropDown.AllowDrop = false;
			this.txtWEB_REPORT_OP_DBNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtWEB_REPORT_OP_DBNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtWEB_REPORT_OP_DBNm.Format = "Aa9#";
			this.txtWEB_REPORT_OP_DBNm.HighlightText = true;
			this.txtWEB_REPORT_OP_DBNm.Location = new System.Drawing.Point(212, 412);
			this.txtWEB_REPORT_OP_DBNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtWEB_REPORT_OP_DBNm.Name = "txtWEB_REPORT_OP_DBNm";
			this.GcShortcut1.SetShortcuts(this.txtWEB_REPORT_OP_DBNm, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtWEB_REPORT_OP_DBNm }, new string[] { "ShortcutClear" }));
			this.txtWEB_REPORT_OP_DBNm.Size = new System.Drawing.Size(239, 19);
			this.txtWEB_REPORT_OP_DBNm.TabIndex = 45;
			//
			//lblTitleWEB_REPORT_OP_DBNm
			//
			this.lblTitleWEB_REPORT_OP_DBNm.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleWEB_REPORT_OP_DBNm.Location = new System.Drawing.Point(25, 412);
			this.lblTitleWEB_REPORT_OP_DBNm.Name = "lblTitleWEB_REPORT_OP_DBNm";
			this.lblTitleWEB_REPORT_OP_DBNm.Size = new System.Drawing.Size(186, 19);
			this.lblTitleWEB_REPORT_OP_DBNm.TabIndex = 44;
			this.lblTitleWEB_REPORT_OP_DBNm.Text = "WebReportDB名";
			this.lblTitleWEB_REPORT_OP_DBNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblWEB_REPORT_OP_ServerNm
			//
			this.lblWEB_REPORT_OP_ServerNm.AutoSize = true;
			this.lblWEB_REPORT_OP_ServerNm.Location = new System.Drawing.Point(457, 392);
			this.lblWEB_REPORT_OP_ServerNm.Name = "lblWEB_REPORT_OP_ServerNm";
			this.lblWEB_REPORT_OP_ServerNm.Size = new System.Drawing.Size(35, 13);
			this.lblWEB_REPORT_OP_ServerNm.TabIndex = 43;
			this.lblWEB_REPORT_OP_ServerNm.Text = "説明";
			//
			//txtWEB_REPORT_OP_ServerNm
			//
			this.txtWEB_REPORT_OP_ServerNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtWEB_REPORT_OP_ServerNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtWEB_REPORT_OP_ServerNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtWEB_REPORT_OP_ServerNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtWEB_REPORT_OP_ServerNm.DropDown.AllowDrop = false;
			this.txtWEB_REPORT_OP_ServerNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtWEB_REPORT_OP_ServerNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtWEB_REPORT_OP_ServerNm.Format = "Aa9#";
			this.txtWEB_REPORT_OP_ServerNm.HighlightText = true;
			this.txtWEB_REPORT_OP_ServerNm.Location = new System.Drawing.Point(212, 389);
			this.txtWEB_REPORT_OP_ServerNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtWEB_REPORT_OP_ServerNm.Name = "txtWEB_REPORT_OP_ServerNm";
			this.GcShortcut1.SetShortcuts(this.txtWEB_REPORT_OP_ServerNm, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtWEB_REPORT_OP_ServerNm }, new string[] { "ShortcutClear" }));
			this.txtWEB_REPORT_OP_ServerNm.Size = new System.Drawing.Size(239, 19);
			this.txtWEB_REPORT_OP_ServerNm.TabIndex = 41;
			//
			//lblTitleWEB_REPORT_OP_ServerNm
			//
			this.lblTitleWEB_REPORT_OP_ServerNm.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleWEB_REPORT_OP_ServerNm.Location = new System.Drawing.Point(25, 389);
			this.lblTitleWEB_REPORT_OP_ServerNm.Name = "lblTitleWEB_REPORT_OP_ServerNm";
			this.lblTitleWEB_REPORT_OP_ServerNm.Size = new System.Drawing.Size(186, 19);
			this.lblTitleWEB_REPORT_OP_ServerNm.TabIndex = 40;
			this.lblTitleWEB_REPORT_OP_ServerNm.Text = "WebReportサーバ名";
			this.lblTitleWEB_REPORT_OP_ServerNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblWEB_REPORT_OP_KeiyakuId
			//
			this.lblWEB_REPORT_OP_KeiyakuId.AutoSize = true;
			this.lblWEB_REPORT_OP_KeiyakuId.Location = new System.Drawing.Point(337, 369);
			this.lblWEB_REPORT_OP_KeiyakuId.Name = "lblWEB_REPORT_OP_KeiyakuId";
			this.lblWEB_REPORT_OP_KeiyakuId.Size = new System.Drawing.Size(35, 13);
			this.lblWEB_REPORT_OP_KeiyakuId.TabIndex = 39;
			this.lblWEB_REPORT_OP_KeiyakuId.Text = "説明";
			//
			//txtWEB_REPORT_OP_KeiyakuId
			//
			this.txtWEB_REPORT_OP_KeiyakuId.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtWEB_REPORT_OP_KeiyakuId.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtWEB_REPORT_OP_KeiyakuId.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtWEB_REPORT_OP_KeiyakuId.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtWEB_REPORT_OP_KeiyakuId.DropDown.AllowDrop = false;
			this.txtWEB_REPORT_OP_KeiyakuId.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtWEB_REPORT_OP_KeiyakuId.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtWEB_REPORT_OP_KeiyakuId.Format = "Aa9";
			this.txtWEB_REPORT_OP_KeiyakuId.HighlightText = true;
			this.txtWEB_REPORT_OP_KeiyakuId.Location = new System.Drawing.Point(212, 366);
			this.txtWEB_REPORT_OP_KeiyakuId.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtWEB_REPORT_OP_KeiyakuId.Name = "txtWEB_REPORT_OP_KeiyakuId";
			this.GcShortcut1.SetShortcuts(this.txtWEB_REPORT_OP_KeiyakuId, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtWEB_REPORT_OP_KeiyakuId }, new string[] { "ShortcutClear" }));
			this.txtWEB_REPORT_OP_KeiyakuId.Size = new System.Drawing.Size(71, 19);
			this.txtWEB_REPORT_OP_KeiyakuId.TabIndex = 37;
			//
			//lblTitleWEB_REPORT_OP_KeiyakuId
			//
			this.lblTitleWEB_REPORT_OP_KeiyakuId.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleWEB_REPORT_OP_KeiyakuId.Location = new System.Drawing.Point(25, 366);
			this.lblTitleWEB_REPORT_OP_KeiyakuId.Name = "lblTitleWEB_REPORT_OP_KeiyakuId";
			this.lblTitleWEB_REPORT_OP_KeiyakuId.Size = new System.Drawing.Size(186, 19);
			this.lblTitleWEB_REPORT_OP_KeiyakuId.TabIndex = 36;
			this.lblTitleWEB_REPORT_OP_KeiyakuId.Text = "WebReport契約者ID";
			this.lblTitleWEB_REPORT_OP_KeiyakuId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblWEB_REPORT_OPTION
			//
			this.lblWEB_REPORT_OPTION.AutoSize = true;
			this.lblWEB_REPORT_OPTION.Location = new System.Drawing.Point(337, 346);
			this.lblWEB_REPORT_OPTION.Name = "lblWEB_REPORT_OPTION";
			this.lblWEB_REPORT_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblWEB_REPORT_OPTION.TabIndex = 35;
			this.lblWEB_REPORT_OPTION.Text = "説明";
			//
			//cboWEB_REPORT_OPTION
			//
			this.cboWEB_REPORT_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboWEB_REPORT_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboWEB_REPORT_OPTION.DropDown.AllowResize = false;
			this.cboWEB_REPORT_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboWEB_REPORT_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboWEB_REPORT_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem39.Value = "しない";
			listItem23.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem39 });
			listItem23.Tag = "0";
			subItem40.Value = "する";
			listItem24.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem40 });
			listItem24.Tag = "1";
			this.cboWEB_REPORT_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem23, listItem24 });
			this.cboWEB_REPORT_OPTION.ListHeaderPane.Visible = false;
			this.cboWEB_REPORT_OPTION.Location = new System.Drawing.Point(212, 343);
			this.cboWEB_REPORT_OPTION.Name = "cboWEB_REPORT_OPTION";
			this.cboWEB_REPORT_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboWEB_REPORT_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboWEB_REPORT_OPTION.TabIndex = 33;
			//
			//lblTitleWEB_REPORT_OPTION
			//
			this.lblTitleWEB_REPORT_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleWEB_REPORT_OPTION.Location = new System.Drawing.Point(25, 343);
			this.lblTitleWEB_REPORT_OPTION.Name = "lblTitleWEB_REPORT_OPTION";
			this.lblTitleWEB_REPORT_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleWEB_REPORT_OPTION.TabIndex = 34;
			this.lblTitleWEB_REPORT_OPTION.Text = "WebReportオプション";
			this.lblTitleWEB_REPORT_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblOpelogSaveMo
			//
			this.lblOpelogSaveMo.AutoSize = true;
			this.lblOpelogSaveMo.Location = new System.Drawing.Point(337, 151);
			this.lblOpelogSaveMo.Name = "lblOpelogSaveMo";
			this.lblOpelogSaveMo.Size = new System.Drawing.Size(35, 13);
			this.lblOpelogSaveMo.TabIndex = 22;
			this.lblOpelogSaveMo.Text = "説明";
			//
			//Label6
			//
			this.Label6.AutoSize = true;
			this.Label6.Location = new System.Drawing.Point(282, 151);
			this.Label6.Name = "Label6";
			this.Label6.Size = new System.Drawing.Size(35, 13);
			this.Label6.TabIndex = 21;
			this.Label6.Text = "ヶ月";
			//
			//txtOpelogSaveMo
			//
			this.txtOpelogSaveMo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtOpelogSaveMo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtOpelogSaveMo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtOpelogSaveMo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
			this.txtOpelogSaveMo.DropDown.AllowDrop = false;
			this.txtOpelogSaveMo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtOpelogSaveMo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtOpelogSaveMo.Format = "9";
			this.txtOpelogSaveMo.HighlightText = true;
			this.txtOpelogSaveMo.Location = new System.Drawing.Point(212, 148);
			this.txtOpelogSaveMo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtOpelogSaveMo.Name = "txtOpelogSaveMo";
			this.GcShortcut1.SetShortcuts(this.txtOpelogSaveMo, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtOpelogSaveMo }, new string[] { "ShortcutClear" }));
			this.txtOpelogSaveMo.Size = new System.Drawing.Size(71, 19);
			this.txtOpelogSaveMo.TabIndex = 19;
			//
			//lblTitleOpelogSaveMo
			//
			this.lblTitleOpelogSaveMo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleOpelogSaveMo.Location = new System.Drawing.Point(25, 148);
			this.lblTitleOpelogSaveMo.Name = "lblTitleOpelogSaveMo";
			this.lblTitleOpelogSaveMo.Size = new System.Drawing.Size(186, 19);
			this.lblTitleOpelogSaveMo.TabIndex = 18;
			this.lblTitleOpelogSaveMo.Text = "操作ログ保持期間";
			this.lblTitleOpelogSaveMo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblFAQ_Url
			//
			this.lblFAQ_Url.AutoSize = true;
			this.lblFAQ_Url.Location = new System.Drawing.Point(217, 296);
			this.lblFAQ_Url.Name = "lblFAQ_Url";
			this.lblFAQ_Url.Size = new System.Drawing.Size(77, 13);
			this.lblFAQ_Url.TabIndex = 32;
			this.lblFAQ_Url.TabStop = true;
			this.lblFAQ_Url.Text = "LinkLabel1";
			//
			//txtFAQ_UserId
			//
			this.txtFAQ_UserId.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtFAQ_UserId.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtFAQ_UserId.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtFAQ_UserId.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtFAQ_UserId.DropDown.AllowDrop = false;
			this.txtFAQ_UserId.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtFAQ_UserId.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtFAQ_UserId.Format = "H";
			this.txtFAQ_UserId.HighlightText = true;
			this.txtFAQ_UserId.Location = new System.Drawing.Point(212, 269);
			this.txtFAQ_UserId.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtFAQ_UserId.Name = "txtFAQ_UserId";
			this.txtFAQ_UserId.Size = new System.Drawing.Size(71, 19);
			this.txtFAQ_UserId.TabIndex = 31;
			//
			//txtFAQ_VerNo
			//
			this.txtFAQ_VerNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtFAQ_VerNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtFAQ_VerNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtFAQ_VerNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtFAQ_VerNo.DropDown.AllowDrop = false;
			this.txtFAQ_VerNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtFAQ_VerNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtFAQ_VerNo.Format = "9";
			this.txtFAQ_VerNo.HighlightText = true;
			this.txtFAQ_VerNo.Location = new System.Drawing.Point(212, 246);
			this.txtFAQ_VerNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtFAQ_VerNo.Name = "txtFAQ_VerNo";
			this.GcShortcut1.SetShortcuts(this.txtFAQ_VerNo, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.F2 }, new object[] { this.txtFAQ_VerNo }, new string[] { "ShortcutClear" }));
			this.txtFAQ_VerNo.Size = new System.Drawing.Size(71, 19);
			this.txtFAQ_VerNo.TabIndex = 30;
			//
			//lblSYOUNIN_OPTION
			//
			this.lblSYOUNIN_OPTION.AutoSize = true;
			this.lblSYOUNIN_OPTION.Location = new System.Drawing.Point(337, 36);
			this.lblSYOUNIN_OPTION.Name = "lblSYOUNIN_OPTION";
			this.lblSYOUNIN_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblSYOUNIN_OPTION.TabIndex = 14;
			this.lblSYOUNIN_OPTION.Text = "説明";
			//
			//Label3
			//
			this.Label3.AutoSize = true;
			this.Label3.Location = new System.Drawing.Point(25, 231);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(28, 13);
			this.Label3.TabIndex = 15;
			this.Label3.Text = "FAQ";
			//
			//Label12
			//
			this.Label12.AutoSize = true;
			this.Label12.Location = new System.Drawing.Point(206, 183);
			this.Label12.Name = "Label12";
			this.Label12.Size = new System.Drawing.Size(259, 13);
			this.Label12.TabIndex = 15;
			this.Label12.Text = "「しない」のまま変更しないでください";
			//
			//lblGAIKOKU_RIYO
			//
			this.lblGAIKOKU_RIYO.AutoSize = true;
			this.lblGAIKOKU_RIYO.Location = new System.Drawing.Point(337, 199);
			this.lblGAIKOKU_RIYO.Name = "lblGAIKOKU_RIYO";
			this.lblGAIKOKU_RIYO.Size = new System.Drawing.Size(35, 13);
			this.lblGAIKOKU_RIYO.TabIndex = 15;
			this.lblGAIKOKU_RIYO.Text = "説明";
			this.lblGAIKOKU_RIYO.Visible = false;
			//
			//lblTEIKI_URI_OPTION
			//
			this.lblTEIKI_URI_OPTION.AutoSize = true;
			this.lblTEIKI_URI_OPTION.Location = new System.Drawing.Point(337, 127);
			this.lblTEIKI_URI_OPTION.Name = "lblTEIKI_URI_OPTION";
			this.lblTEIKI_URI_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblTEIKI_URI_OPTION.TabIndex = 15;
			this.lblTEIKI_URI_OPTION.Text = "説明";
			this.lblTEIKI_URI_OPTION.Visible = false;
			//
			//lblFB_HIKI_NYUKIN_OPTION
			//
			this.lblFB_HIKI_NYUKIN_OPTION.AutoSize = true;
			this.lblFB_HIKI_NYUKIN_OPTION.Location = new System.Drawing.Point(337, 104);
			this.lblFB_HIKI_NYUKIN_OPTION.Name = "lblFB_HIKI_NYUKIN_OPTION";
			this.lblFB_HIKI_NYUKIN_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblFB_HIKI_NYUKIN_OPTION.TabIndex = 15;
			this.lblFB_HIKI_NYUKIN_OPTION.Text = "説明";
			this.lblFB_HIKI_NYUKIN_OPTION.Visible = false;
			//
			//lblBTOB_OPTION
			//
			this.lblBTOB_OPTION.AutoSize = true;
			this.lblBTOB_OPTION.Location = new System.Drawing.Point(337, 80);
			this.lblBTOB_OPTION.Name = "lblBTOB_OPTION";
			this.lblBTOB_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblBTOB_OPTION.TabIndex = 15;
			this.lblBTOB_OPTION.Text = "説明";
			this.lblBTOB_OPTION.Visible = false;
			//
			//lblMIHARAI_OPTION
			//
			this.lblMIHARAI_OPTION.AutoSize = true;
			this.lblMIHARAI_OPTION.Location = new System.Drawing.Point(337, 59);
			this.lblMIHARAI_OPTION.Name = "lblMIHARAI_OPTION";
			this.lblMIHARAI_OPTION.Size = new System.Drawing.Size(35, 13);
			this.lblMIHARAI_OPTION.TabIndex = 16;
			this.lblMIHARAI_OPTION.Text = "説明";
			//
			//cboGAIKOKU_RIYO
			//
			this.cboGAIKOKU_RIYO.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboGAIKOKU_RIYO.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboGAIKOKU_RIYO.DropDown.AllowResize = false;
			this.cboGAIKOKU_RIYO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboGAIKOKU_RIYO.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboGAIKOKU_RIYO.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem41.Value = "しない";
			listItem25.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem41 });
			listItem25.Tag = "0";
			subItem42.Value = "する";
			listItem26.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem42 });
			listItem26.Tag = "1";
			this.cboGAIKOKU_RIYO.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem25, listItem26 });
			this.cboGAIKOKU_RIYO.ListHeaderPane.Visible = false;
			this.cboGAIKOKU_RIYO.Location = new System.Drawing.Point(212, 198);
			this.cboGAIKOKU_RIYO.Name = "cboGAIKOKU_RIYO";
			this.cboGAIKOKU_RIYO.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboGAIKOKU_RIYO.Size = new System.Drawing.Size(120, 19);
			this.cboGAIKOKU_RIYO.TabIndex = 20;
			//
			//cboTEIKI_URI_OPTION
			//
			this.cboTEIKI_URI_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboTEIKI_URI_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboTEIKI_URI_OPTION.DropDown.AllowResize = false;
			this.cboTEIKI_URI_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboTEIKI_URI_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboTEIKI_URI_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem43.Value = "しない";
			listItem27.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem43 });
			listItem27.Tag = "0";
			subItem44.Value = "する";
			listItem28.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem44 });
			listItem28.Tag = "1";
			this.cboTEIKI_URI_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem27, listItem28 });
			this.cboTEIKI_URI_OPTION.ListHeaderPane.Visible = false;
			this.cboTEIKI_URI_OPTION.Location = new System.Drawing.Point(212, 125);
			this.cboTEIKI_URI_OPTION.Name = "cboTEIKI_URI_OPTION";
			this.cboTEIKI_URI_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboTEIKI_URI_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboTEIKI_URI_OPTION.TabIndex = 12;
			//
			//cboFB_HIKI_NYUKIN_OPTION
			//
			this.cboFB_HIKI_NYUKIN_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboFB_HIKI_NYUKIN_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboFB_HIKI_NYUKIN_OPTION.DropDown.AllowResize = false;
			this.cboFB_HIKI_NYUKIN_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboFB_HIKI_NYUKIN_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboFB_HIKI_NYUKIN_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem45.Value = "しない";
			listItem29.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem45 });
			listItem29.Tag = "0";
			subItem46.Value = "する";
			listItem30.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem46 });
			listItem30.Tag = "1";
			this.cboFB_HIKI_NYUKIN_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem29, listItem30 });
			this.cboFB_HIKI_NYUKIN_OPTION.ListHeaderPane.Visible = false;
			this.cboFB_HIKI_NYUKIN_OPTION.Location = new System.Drawing.Point(212, 102);
			this.cboFB_HIKI_NYUKIN_OPTION.Name = "cboFB_HIKI_NYUKIN_OPTION";
			this.cboFB_HIKI_NYUKIN_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboFB_HIKI_NYUKIN_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboFB_HIKI_NYUKIN_OPTION.TabIndex = 11;
			//
			//cboBTOB_OPTION
			//
			this.cboBTOB_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboBTOB_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboBTOB_OPTION.DropDown.AllowResize = false;
			this.cboBTOB_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboBTOB_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboBTOB_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem47.Value = "しない";
			listItem31.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem47 });
			listItem31.Tag = "0";
			subItem48.Value = "する";
			listItem32.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem48 });
			listItem32.Tag = "1";
			this.cboBTOB_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem31, listItem32 });
			this.cboBTOB_OPTION.ListHeaderPane.Visible = false;
			this.cboBTOB_OPTION.Location = new System.Drawing.Point(212, 79);
			this.cboBTOB_OPTION.Name = "cboBTOB_OPTION";
			this.cboBTOB_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboBTOB_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboBTOB_OPTION.TabIndex = 10;
			//
			//cboMIHARAI_OPTION
			//
			this.cboMIHARAI_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboMIHARAI_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboMIHARAI_OPTION.DropDown.AllowResize = false;
			this.cboMIHARAI_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboMIHARAI_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboMIHARAI_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem49.Value = "しない";
			listItem33.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem49 });
			listItem33.Tag = "0";
			subItem50.Value = "する";
			listItem34.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem50 });
			listItem34.Tag = "1";
			this.cboMIHARAI_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem33, listItem34 });
			this.cboMIHARAI_OPTION.ListHeaderPane.Visible = false;
			this.cboMIHARAI_OPTION.Location = new System.Drawing.Point(212, 56);
			this.cboMIHARAI_OPTION.Name = "cboMIHARAI_OPTION";
			this.cboMIHARAI_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboMIHARAI_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboMIHARAI_OPTION.TabIndex = 9;
			//
			//lblTitleGAIKOKU_RIYO
			//
			this.lblTitleGAIKOKU_RIYO.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleGAIKOKU_RIYO.Location = new System.Drawing.Point(25, 198);
			this.lblTitleGAIKOKU_RIYO.Name = "lblTitleGAIKOKU_RIYO";
			this.lblTitleGAIKOKU_RIYO.Size = new System.Drawing.Size(186, 19);
			this.lblTitleGAIKOKU_RIYO.TabIndex = 13;
			this.lblTitleGAIKOKU_RIYO.Text = "海外関係の機能を利用する";
			this.lblTitleGAIKOKU_RIYO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleFAQ_UserId
			//
			this.lblTitleFAQ_UserId.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleFAQ_UserId.Location = new System.Drawing.Point(25, 269);
			this.lblTitleFAQ_UserId.Name = "lblTitleFAQ_UserId";
			this.lblTitleFAQ_UserId.Size = new System.Drawing.Size(186, 19);
			this.lblTitleFAQ_UserId.TabIndex = 13;
			this.lblTitleFAQ_UserId.Text = "ユーザID";
			this.lblTitleFAQ_UserId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleFAQ_Url
			//
			this.lblTitleFAQ_Url.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleFAQ_Url.Location = new System.Drawing.Point(25, 293);
			this.lblTitleFAQ_Url.Name = "lblTitleFAQ_Url";
			this.lblTitleFAQ_Url.Size = new System.Drawing.Size(186, 19);
			this.lblTitleFAQ_Url.TabIndex = 13;
			this.lblTitleFAQ_Url.Text = "顧客別FAQサーチURL";
			this.lblTitleFAQ_Url.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleFAQ_VerNo
			//
			this.lblTitleFAQ_VerNo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleFAQ_VerNo.Location = new System.Drawing.Point(25, 246);
			this.lblTitleFAQ_VerNo.Name = "lblTitleFAQ_VerNo";
			this.lblTitleFAQ_VerNo.Size = new System.Drawing.Size(186, 19);
			this.lblTitleFAQ_VerNo.TabIndex = 13;
			this.lblTitleFAQ_VerNo.Text = "バージョンNo";
			this.lblTitleFAQ_VerNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleTEIKI_URI_OPTION
			//
			this.lblTitleTEIKI_URI_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleTEIKI_URI_OPTION.Location = new System.Drawing.Point(25, 125);
			this.lblTitleTEIKI_URI_OPTION.Name = "lblTitleTEIKI_URI_OPTION";
			this.lblTitleTEIKI_URI_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleTEIKI_URI_OPTION.TabIndex = 13;
			this.lblTitleTEIKI_URI_OPTION.Text = "定期売上オプション";
			this.lblTitleTEIKI_URI_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleFB_HIKI_NYUKIN_OPTION
			//
			this.lblTitleFB_HIKI_NYUKIN_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleFB_HIKI_NYUKIN_OPTION.Location = new System.Drawing.Point(25, 102);
			this.lblTitleFB_HIKI_NYUKIN_OPTION.Name = "lblTitleFB_HIKI_NYUKIN_OPTION";
			this.lblTitleFB_HIKI_NYUKIN_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleFB_HIKI_NYUKIN_OPTION.TabIndex = 13;
			this.lblTitleFB_HIKI_NYUKIN_OPTION.Text = "FB引落・入金オプション";
			this.lblTitleFB_HIKI_NYUKIN_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleBTOB_OPTION
			//
			this.lblTitleBTOB_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleBTOB_OPTION.Location = new System.Drawing.Point(25, 79);
			this.lblTitleBTOB_OPTION.Name = "lblTitleBTOB_OPTION";
			this.lblTitleBTOB_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleBTOB_OPTION.TabIndex = 13;
			this.lblTitleBTOB_OPTION.Text = "BtoBオプション";
			this.lblTitleBTOB_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//lblTitleMIHARAI_OPTION
			//
			this.lblTitleMIHARAI_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleMIHARAI_OPTION.Location = new System.Drawing.Point(25, 56);
			this.lblTitleMIHARAI_OPTION.Name = "lblTitleMIHARAI_OPTION";
			this.lblTitleMIHARAI_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleMIHARAI_OPTION.TabIndex = 13;
			this.lblTitleMIHARAI_OPTION.Text = "未払金オプション";
			this.lblTitleMIHARAI_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//cboSYOUNIN_OPTION
			//
			this.cboSYOUNIN_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.cboSYOUNIN_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.cboSYOUNIN_OPTION.DropDown.AllowResize = false;
			this.cboSYOUNIN_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboSYOUNIN_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.cboSYOUNIN_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable;
			subItem51.Value = "しない";
			listItem35.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem51 });
			listItem35.Tag = "0";
			subItem52.Value = "する";
			listItem36.SubItems.AddRange(new GrapeCity.Win.Editors.SubItem[] { subItem52 });
			listItem36.Tag = "1";
			this.cboSYOUNIN_OPTION.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] { listItem35, listItem36 });
			this.cboSYOUNIN_OPTION.ListHeaderPane.Visible = false;
			this.cboSYOUNIN_OPTION.Location = new System.Drawing.Point(212, 33);
			this.cboSYOUNIN_OPTION.Name = "cboSYOUNIN_OPTION";
			this.cboSYOUNIN_OPTION.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
			this.cboSYOUNIN_OPTION.Size = new System.Drawing.Size(120, 19);
			this.cboSYOUNIN_OPTION.TabIndex = 8;
			//
			//lblTitleSYOUNIN_OPTION
			//
			this.lblTitleSYOUNIN_OPTION.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.lblTitleSYOUNIN_OPTION.Location = new System.Drawing.Point(25, 33);
			this.lblTitleSYOUNIN_OPTION.Name = "lblTitleSYOUNIN_OPTION";
			this.lblTitleSYOUNIN_OPTION.Size = new System.Drawing.Size(186, 19);
			this.lblTitleSYOUNIN_OPTION.TabIndex = 9;
			this.lblTitleSYOUNIN_OPTION.Text = "承認機能オプション";
			this.lblTitleSYOUNIN_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//pnlSetumei
			//
			this.pnlSetumei.Controls.Add(this.lblSetumei);
			this.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnlSetumei.Location = new System.Drawing.Point(0, 499);
			this.pnlSetumei.Name = "pnlSetumei";
			this.pnlSetumei.Size = new System.Drawing.Size(788, 28);
			this.pnlSetumei.TabIndex = 24;
			//
			//lblSetumei
			//
			this.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblSetumei.Location = new System.Drawing.Point(0, 0);
			this.lblSetumei.Name = "lblSetumei";
			this.lblSetumei.Size = new System.Drawing.Size(788, 28);
			this.lblSetumei.TabIndex = 47;
			this.lblSetumei.Text = "項目説明文";
			this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			//
			//pnlSonota
			//
			this.pnlSonota.Controls.Add(this.GroupBox3);
			this.pnlSonota.Controls.Add(this.GroupBox1);
			this.pnlSonota.Controls.Add(this.Label2);
			this.pnlSonota.Location = new System.Drawing.Point(224, 49);
			this.pnlSonota.Name = "pnlSonota";
			this.pnlSonota.Size = new System.Drawing.Size(512, 228);
			this.pnlSonota.TabIndex = 8;
			//
			//GroupBox3
			//
			this.GroupBox3.Controls.Add(this.Label10);
			this.GroupBox3.Controls.Add(this.Label11);
			this.GroupBox3.Controls.Add(this.chkNykNebiDenku_Siyo_2);
			this.GroupBox3.Controls.Add(this.Label7);
			this.GroupBox3.Controls.Add(this.chkNykNebiDenku_Siyo_1);
			this.GroupBox3.Controls.Add(this.txtNykNebiDenku_Rm_2);
			this.GroupBox3.Controls.Add(this.Label5);
			this.GroupBox3.Controls.Add(this.txtNykNebiDenku_Rm_1);
			this.GroupBox3.Location = new System.Drawing.Point(19, 118);
			this.GroupBox3.Name = "GroupBox3";
			this.GroupBox3.Size = new System.Drawing.Size(478, 73);
			this.GroupBox3.TabIndex = 1;
			this.GroupBox3.TabStop = false;
			this.GroupBox3.Text = "値引型　値引入金と同じ動作をする伝区を２つ追加できます";
			//
			//Label10
			//
			this.Label10.AutoSize = true;
			this.Label10.Location = new System.Drawing.Point(18, 47);
			this.Label10.Name = "Label10";
			this.Label10.Size = new System.Drawing.Size(63, 13);
			this.Label10.TabIndex = 25;
			this.Label10.Text = "追加２：";
			//
			//Label11
			//
			this.Label11.AutoSize = true;
			this.Label11.Location = new System.Drawing.Point(18, 25);
			this.Label11.Name = "Label11";
			this.Label11.Size = new System.Drawing.Size(63, 13);
			this.Label11.TabIndex = 26;
			this.Label11.Text = "追加１：";
			//
			//chkNykNebiDenku_Siyo_2
			//
			this.chkNykNebiDenku_Siyo_2.AutoSize = true;
			this.chkNykNebiDenku_Siyo_2.Location = new System.Drawing.Point(87, 46);
			this.chkNykNebiDenku_Siyo_2.Name = "chkNykNebiDenku_Siyo_2";
			this.chkNykNebiDenku_Siyo_2.Size = new System.Drawing.Size(82, 17);
			this.chkNykNebiDenku_Siyo_2.TabIndex = 2;
			this.chkNykNebiDenku_Siyo_2.Text = "使用する";
			this.chkNykNebiDenku_Siyo_2.UseVisualStyleBackColor = true;
			//
			//Label7
			//
			this.Label7.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.Label7.Location = new System.Drawing.Point(174, 44);
			this.Label7.Name = "Label7";
			this.Label7.Size = new System.Drawing.Size(82, 19);
			this.Label7.TabIndex = 10;
			this.Label7.Text = "伝区略名";
			this.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//chkNykNebiDenku_Siyo_1
			//
			this.chkNykNebiDenku_Siyo_1.AutoSize = true;
			this.chkNykNebiDenku_Siyo_1.Location = new System.Drawing.Point(87, 24);
			this.chkNykNebiDenku_Siyo_1.Name = "chkNykNebiDenku_Siyo_1";
			this.chkNykNebiDenku_Siyo_1.Size = new System.Drawing.Size(82, 17);
			this.chkNykNebiDenku_Siyo_1.TabIndex = 0;
			this.chkNykNebiDenku_Siyo_1.Text = "使用する";
			this.chkNykNebiDenku_Siyo_1.UseVisualStyleBackColor = true;
			//
			//txtNykNebiDenku_Rm_2
			//
			this.txtNykNebiDenku_Rm_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtNykNebiDenku_Rm_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtNykNebiDenku_Rm_2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtNykNebiDenku_Rm_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtNykNebiDenku_Rm_2.DropDown.AllowDrop = false;
			this.txtNykNebiDenku_Rm_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtNykNebiDenku_Rm_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtNykNebiDenku_Rm_2.HighlightText = true;
			this.txtNykNebiDenku_Rm_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
			this.txtNykNebiDenku_Rm_2.Location = new System.Drawing.Point(256, 44);
			this.txtNykNebiDenku_Rm_2.MaxLength = 6;
			this.txtNykNebiDenku_Rm_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtNykNebiDenku_Rm_2.Name = "txtNykNebiDenku_Rm_2";
			this.txtNykNebiDenku_Rm_2.Size = new System.Drawing.Size(71, 19);
			this.txtNykNebiDenku_Rm_2.TabIndex = 3;
			//
			//Label5
			//
			this.Label5.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.Label5.Location = new System.Drawing.Point(174, 22);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(82, 19);
			this.Label5.TabIndex = 10;
			this.Label5.Text = "伝区略名";
			this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//txtNykNebiDenku_Rm_1
			//
			this.txtNykNebiDenku_Rm_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtNykNebiDenku_Rm_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtNykNebiDenku_Rm_1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtNykNebiDenku_Rm_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtNykNebiDenku_Rm_1.DropDown.AllowDrop = false;
			this.txtNykNebiDenku_Rm_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtNykNebiDenku_Rm_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtNykNebiDenku_Rm_1.HighlightText = true;
			this.txtNykNebiDenku_Rm_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
			this.txtNykNebiDenku_Rm_1.Location = new System.Drawing.Point(256, 22);
			this.txtNykNebiDenku_Rm_1.MaxLength = 6;
			this.txtNykNebiDenku_Rm_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtNykNebiDenku_Rm_1.Name = "txtNykNebiDenku_Rm_1";
			this.txtNykNebiDenku_Rm_1.Size = new System.Drawing.Size(71, 19);
			this.txtNykNebiDenku_Rm_1.TabIndex = 1;
			//
			//GroupBox1
			//
			this.GroupBox1.Controls.Add(this.chkNykFuriDenku_Siyo_2);
			this.GroupBox1.Controls.Add(this.Label4);
			this.GroupBox1.Controls.Add(this.Label9);
			this.GroupBox1.Controls.Add(this.Label8);
			this.GroupBox1.Controls.Add(this.txtNykFuriDenku_Rm_2);
			this.GroupBox1.Controls.Add(this.chkNykFuriDenku_Siyo_1);
			this.GroupBox1.Controls.Add(this.Label1);
			this.GroupBox1.Controls.Add(this.txtNykFuriDenku_Rm_1);
			this.GroupBox1.Location = new System.Drawing.Point(19, 39);
			this.GroupBox1.Name = "GroupBox1";
			this.GroupBox1.Size = new System.Drawing.Size(478, 73);
			this.GroupBox1.TabIndex = 0;
			this.GroupBox1.TabStop = false;
			this.GroupBox1.Text = "振込型　振込入金と同じ動作をする伝区を２つ追加できます";
			//
			//chkNykFuriDenku_Siyo_2
			//
			this.chkNykFuriDenku_Siyo_2.AutoSize = true;
			this.chkNykFuriDenku_Siyo_2.Location = new System.Drawing.Point(87, 46);
			this.chkNykFuriDenku_Siyo_2.Name = "chkNykFuriDenku_Siyo_2";
			this.chkNykFuriDenku_Siyo_2.Size = new System.Drawing.Size(82, 17);
			this.chkNykFuriDenku_Siyo_2.TabIndex = 2;
			this.chkNykFuriDenku_Siyo_2.Text = "使用する";
			this.chkNykFuriDenku_Siyo_2.UseVisualStyleBackColor = true;
			//
			//Label4
			//
			this.Label4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.Label4.Location = new System.Drawing.Point(174, 44);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(82, 19);
			this.Label4.TabIndex = 10;
			this.Label4.Text = "伝区略名";
			this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//Label9
			//
			this.Label9.AutoSize = true;
			this.Label9.Location = new System.Drawing.Point(18, 47);
			this.Label9.Name = "Label9";
			this.Label9.Size = new System.Drawing.Size(63, 13);
			this.Label9.TabIndex = 24;
			this.Label9.Text = "追加２：";
			//
			//Label8
			//
			this.Label8.AutoSize = true;
			this.Label8.Location = new System.Drawing.Point(18, 25);
			this.Label8.Name = "Label8";
			this.Label8.Size = new System.Drawing.Size(63, 13);
			this.Label8.TabIndex = 24;
			this.Label8.Text = "追加１：";
			//
			//txtNykFuriDenku_Rm_2
			//
			this.txtNykFuriDenku_Rm_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtNykFuriDenku_Rm_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtNykFuriDenku_Rm_2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtNykFuriDenku_Rm_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtNykFuriDenku_Rm_2.DropDown.AllowDrop = false;
			this.txtNykFuriDenku_Rm_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtNykFuriDenku_Rm_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtNykFuriDenku_Rm_2.HighlightText = true;
			this.txtNykFuriDenku_Rm_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
			this.txtNykFuriDenku_Rm_2.Location = new System.Drawing.Point(256, 44);
			this.txtNykFuriDenku_Rm_2.MaxLength = 6;
			this.txtNykFuriDenku_Rm_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtNykFuriDenku_Rm_2.Name = "txtNykFuriDenku_Rm_2";
			this.txtNykFuriDenku_Rm_2.Size = new System.Drawing.Size(71, 19);
			this.txtNykFuriDenku_Rm_2.TabIndex = 3;
			//
			//chkNykFuriDenku_Siyo_1
			//
			this.chkNykFuriDenku_Siyo_1.AutoSize = true;
			this.chkNykFuriDenku_Siyo_1.Location = new System.Drawing.Point(87, 24);
			this.chkNykFuriDenku_Siyo_1.Name = "chkNykFuriDenku_Siyo_1";
			this.chkNykFuriDenku_Siyo_1.Size = new System.Drawing.Size(82, 17);
			this.chkNykFuriDenku_Siyo_1.TabIndex = 0;
			this.chkNykFuriDenku_Siyo_1.Text = "使用する";
			this.chkNykFuriDenku_Siyo_1.UseVisualStyleBackColor = true;
			//
			//Label1
			//
			this.Label1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
			this.Label1.Location = new System.Drawing.Point(174, 22);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(82, 19);
			this.Label1.TabIndex = 10;
			this.Label1.Text = "伝区略名";
			this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//txtNykFuriDenku_Rm_1
			//
			this.txtNykFuriDenku_Rm_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
			this.txtNykFuriDenku_Rm_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
			this.txtNykFuriDenku_Rm_1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
			this.txtNykFuriDenku_Rm_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
			this.txtNykFuriDenku_Rm_1.DropDown.AllowDrop = false;
			this.txtNykFuriDenku_Rm_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
			this.txtNykFuriDenku_Rm_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
			this.txtNykFuriDenku_Rm_1.HighlightText = true;
			this.txtNykFuriDenku_Rm_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
			this.txtNykFuriDenku_Rm_1.Location = new System.Drawing.Point(256, 22);
			this.txtNykFuriDenku_Rm_1.MaxLength = 6;
			this.txtNykFuriDenku_Rm_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
			this.txtNykFuriDenku_Rm_1.Name = "txtNykFuriDenku_Rm_1";
			this.txtNykFuriDenku_Rm_1.Size = new System.Drawing.Size(71, 19);
			this.txtNykFuriDenku_Rm_1.TabIndex = 1;
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.Location = new System.Drawing.Point(15, 19);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(63, 13);
			this.Label2.TabIndex = 23;
			this.Label2.Text = "入金伝区";
			//
			//FRM_C15_001
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.ClientSize = new System.Drawing.Size(792, 607);
			this.Name = "FRM_C15_001";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.pnlFoot.ResumeLayout(false);
			this.pnlTitle.ResumeLayout(false);
			this.pnlTitle.PerformLayout();
			this.pnl1.ResumeLayout(false);
			this.pnlSentaku.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.FpSpread1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.SheetView1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtDummy).EndInit();
			((System.ComponentModel.ISupportInitialize)this.spdMain).EndInit();
			((System.ComponentModel.ISupportInitialize)this.spdMain_Sheet1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranDate).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboItiranCombo).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranStr).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtItiranNum).EndInit();
			this.pnlDefault.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.txtItiranMstCd).EndInit();
			this.pnlKaikei.ResumeLayout(false);
			this.grpBugyo.ResumeLayout(false);
			this.pnlBugyo21.ResumeLayout(false);
			this.pnlBugyo21.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_21_WAREKI_HOSEI).EndInit();
			this.pnlBugyoI.ResumeLayout(false);
			this.pnlBugyoI.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_DENNO).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_KMK_CD).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_TORSK_CD).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_HJO_CD).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtBUGYO_I_KETA_BMN_CD).EndInit();
			this.Panel1.ResumeLayout(false);
			this.Panel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.cboKAIKEI_SOFT).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboTENKIKYOKA_KBN).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboAKAKUROTENKI_KBN).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboSIWAKE_BMN).EndInit();
			((System.ComponentModel.ISupportInitialize)this.spdHyoji).EndInit();
			((System.ComponentModel.ISupportInitialize)this.spdHyoji_Sheet1).EndInit();
			this.pnlHyoji.ResumeLayout(false);
			this.pnlHyoji.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_DBUserNm).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_DBNm).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_ServerNm).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtWEB_REPORT_OP_KeiyakuId).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboWEB_REPORT_OPTION).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtOpelogSaveMo).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtFAQ_UserId).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtFAQ_VerNo).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboGAIKOKU_RIYO).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboTEIKI_URI_OPTION).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboFB_HIKI_NYUKIN_OPTION).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboBTOB_OPTION).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboMIHARAI_OPTION).EndInit();
			((System.ComponentModel.ISupportInitialize)this.cboSYOUNIN_OPTION).EndInit();
			this.pnlSetumei.ResumeLayout(false);
			this.pnlSonota.ResumeLayout(false);
			this.pnlSonota.PerformLayout();
			this.GroupBox3.ResumeLayout(false);
			this.GroupBox3.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.txtNykNebiDenku_Rm_2).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtNykNebiDenku_Rm_1).EndInit();
			this.GroupBox1.ResumeLayout(false);
			this.GroupBox1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.txtNykFuriDenku_Rm_2).EndInit();
			((System.ComponentModel.ISupportInitialize)this.txtNykFuriDenku_Rm_1).EndInit();
			this.ResumeLayout(false);
		}
	}
}
