/*
 * Shows a per-item profit and loss list. The constructor lays out the condition inputs and the
 * spread, and sets the default period from the server date. F5 first checks the period. It then
 * copies the inputs into the shared condition object MDL_LZ21_Main.m_Joken and has
 * ProfitLossQueries.RebuildWorkTables rebuild the work tables for this terminal and company while
 * a progress form is shown. Finally it reads WLZ21_SONEKI_2 back into the spread. The condition
 * object must be filled before the rebuild, because the SQL steps take their parameters from it.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    //********************************************************************************
    //*  クラス名 : FRM_LZ21_001
    //*  処理     : 商品損益一覧表
    //*             条件（期間・商品コード・在庫／直送・集計単位）を入れて F5 集計で
    //*             商品損益ワーク（ProfitLossQueries.RebuildWorkTables）を作り、商品別の損益を一覧に出す
    //********************************************************************************
    public class FRM_LZ21_001 : FRM_COM01_001
    {
        /// <summary>
        /// The two dates bound the period. From also yields the day before the period, which is the
        /// cut-off for the opening stock.
        /// </summary>
        private Ctl_GcColorDate txtKikanFr = new Ctl_GcColorDate();
        private Ctl_GcColorDate txtKikanTo = new Ctl_GcColorDate();
        /// <summary>
        /// Item code range. Each end is trimmed, and an end left blank adds no bound on that side
        /// of the item filter.
        /// </summary>
        private Ctl_GcColorText txtHinCdFr = new Ctl_GcColorText();
        private Ctl_GcColorText txtHinCdTo = new Ctl_GcColorText();
        /// <summary>
        /// Both buttons sit in pnl1 and so exclude each other. Only rdoChoku is read, so anything
        /// but Direct counts as Stock.
        /// </summary>
        private RadioButton rdoZaiko = new RadioButton();
        private RadioButton rdoChoku = new RadioButton();
        /// <summary>
        /// Item 0 is per item. Items 1 to 6 pick item class 1 to 6 and add a class column and a
        /// class-first sort to the list.
        /// </summary>
        private ComboBox cboSyukei = new ComboBox();
        /// <summary>
        /// The spread gets one sheet here, and F5 later binds its active sheet to the result table.
        /// </summary>
        private FarPoint.Win.Spread.FpSpread spdList = new FarPoint.Win.Spread.FpSpread();

        public FRM_LZ21_001()
        {
            this.Text = MDL_LZ21_Main.C_MSGBOX_TITLE;
            this.lblFrmTitle.Text = MDL_LZ21_Main.C_MSGBOX_TITLE;
            this.ClientSize = new Size(1000, 640);
            this.StartPosition = FormStartPosition.CenterScreen;
            this.btnF5.Text = "集計";
            // プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
            this.Load += (s, e) => { IntPtr h = this.Handle; string msg = ""; FK01.FK01_UpdateActivePG(FK01.gstrPgID, ref h, ref msg); };

            // Labels go through AddLabel, which shifts each one 3 px down from the Y given here.
            AddLabel("期間", 10, 12);
            txtKikanFr.SetBounds(90, 10, 110, 22);
            AddLabel("～", 205, 12);
            txtKikanTo.SetBounds(225, 10, 110, 22);
            AddLabel("商品コード", 10, 42);
            txtHinCdFr.SetBounds(90, 40, 110, 22);
            AddLabel("～", 205, 42);
            txtHinCdTo.SetBounds(225, 40, 110, 22);
            rdoZaiko.Text = "在庫";
            rdoZaiko.SetBounds(370, 10, 70, 22);
            rdoZaiko.Checked = true;
            rdoChoku.Text = "直送";
            rdoChoku.SetBounds(440, 10, 70, 22);
            AddLabel("集計", 370, 42);
            cboSyukei.DropDownStyle = ComboBoxStyle.DropDownList;
            cboSyukei.Items.AddRange(new object[] { "商品別", "商品分類1", "商品分類2", "商品分類3", "商品分類4", "商品分類5", "商品分類6" });
            cboSyukei.SelectedIndex = 0;
            cboSyukei.SetBounds(420, 40, 120, 22);
            spdList.SetBounds(10, 75, 975, 480);
            spdList.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            spdList.Sheets.Add(new FarPoint.Win.Spread.SheetView());
            this.pnl1.Controls.AddRange(new Control[] { txtKikanFr, txtKikanTo, txtHinCdFr, txtHinCdTo, rdoZaiko, rdoChoku, cboSyukei, spdList });

            // 期間の初期値は当月１日～本日
            DateTime dtToday = Com06.Com06_StrToDate(FK01.gcnnMain.GetSvrTime(true));
            // The period starts on day 1 of the server's current month and ends on the server date
            // itself, so on the 17th it covers the 1st to the 17th.
            txtKikanFr.Value = new DateTime(dtToday.Year, dtToday.Month, 1);
            txtKikanTo.Value = dtToday;
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse);
        }

        /// <summary>
        /// Adds the label straight to pnl1 at the given X and at Y plus 3. Callers pass Y two px
        /// below their input box (12 for a box at 10), so the text lands 5 px under the box top.
        /// </summary>
        private void AddLabel(string PI_Text, int PI_X, int PI_Y)
        {
            Label lbl = new Label();
            lbl.Text = PI_Text;
            lbl.AutoSize = true;
            lbl.Location = new Point(PI_X, PI_Y + 3);
            this.pnl1.Controls.Add(lbl);
        }

        //********************************************************************************
        //*  F5 集計
        //********************************************************************************
        protected override void SubF5Syori()
        {
            string strMsg = "";
            // Both dates must be present and From may not be after To. An equal From and To makes
            // a one-day period.
            if (!txtKikanFr.Value.HasValue || !txtKikanTo.Value.HasValue || txtKikanFr.Value.Value > txtKikanTo.Value.Value)
            {
                MessageBox.Show("期間を正しく入力してください。", MDL_LZ21_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // 条件
            MDL_LZ21_Main.m_Joken.Initialize();
            // Dates go to the SQL as yyyyMMdd strings (@p3, @p4). KikanFrZen is the day before
            // From, so a period starting on the 1st puts the opening-stock cut-off (@p2) on the
            // last day of the previous month.
            MDL_LZ21_Main.m_Joken.KikanFr = txtKikanFr.Value.Value.ToString("yyyyMMdd");
            MDL_LZ21_Main.m_Joken.KikanFrZen = txtKikanFr.Value.Value.AddDays(-1).ToString("yyyyMMdd");
            MDL_LZ21_Main.m_Joken.KikanTo = txtKikanTo.Value.Value.ToString("yyyyMMdd");
            MDL_LZ21_Main.m_Joken.ItemCodeFrom = txtHinCdFr.Text.Trim();
            MDL_LZ21_Main.m_Joken.ItemCodeTo = txtHinCdTo.Text.Trim();
            MDL_LZ21_Main.m_Joken.ZaiChokuFl = rdoChoku.Checked ? ProfitLossQueries.ZaiChoku.Choku : ProfitLossQueries.ZaiChoku.Zaiko;
            // For item 0, ReportType and ItemClassNo keep whatever Initialize gave them. For item
            // k (1 to 6), ReportType is PrintSortType value k-1 and ItemClassNo is k. For example,
            // 商品分類3 gives value 2 and class 3, which makes the class-name step join on
            // HIN_BNR_CD3.
            if (cboSyukei.SelectedIndex > 0)
            {
                MDL_LZ21_Main.m_Joken.ReportType = (ProfitLossQueries.PrintSortType)(cboSyukei.SelectedIndex - 1);
                MDL_LZ21_Main.m_Joken.ItemClassNo = cboSyukei.SelectedIndex;
            }

            // 集計
            this.Cursor = Cursors.WaitCursor;
            // The progress form is held in the shared m_frmSyori while the rebuild runs. The
            // finally block closes, disposes and clears it and restores the cursor, even when
            // RebuildWorkTables throws.
            MDL_LZ21_Main.m_frmSyori = new FRM_COM09_001(this, true, "商品損益ワーク作成");
            int intRet;
            try
            {
                intRet = ProfitLossQueries.RebuildWorkTables(ref strMsg);
            }
            finally
            {
                MDL_LZ21_Main.m_frmSyori.Close();
                MDL_LZ21_Main.m_frmSyori.Dispose();
                MDL_LZ21_Main.m_frmSyori = null;
                this.Cursor = Cursors.Default;
            }
            // Any nonzero result stops here and shows the message the rebuild filled in. The
            // operation log is written only after a successful rebuild.
            if (intRet != 0)
            {
                MessageBox.Show(strMsg, MDL_LZ21_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            FK01.FK01_WriteOpeLog("集計", MDL_LZ21_Main.m_Joken.KikanFr + "～" + MDL_LZ21_Main.m_Joken.KikanTo);

            // 一覧（売上原価 = 仕入 + 入出庫 + 完成品 － 部材消費 － 在庫増減額）
            DataSet ds = new DataSet();
            // Cost of sales and profit are computed per row in the query. For example, SIR_KIN
            // 1000, NYUSYU_KIN 0, KANSEI_KIN 200, BUZAI_KIN 100 and ZAIKO_KIN 300 give a cost of
            // 800, and URI_KIN 1200 then gives a profit of 400. The class column and the
            // HIN_BNR_CD sort key appear only when a class is chosen, so the column count depends
            // on cboSyukei.
            string strSql =
                "SELECT HIN_CD AS 商品コード, HIN_RM AS 商品名, " +
                (cboSyukei.SelectedIndex > 0 ? "HIN_BNR_NM AS 分類, " : "") +
                " TANA_HOU_NM AS 評価方法, ZEN_ZAN_SUR AS 前期末在庫数, ZEN_ZAN_KIN AS 前期末在庫金額, " +
                " SIR_SUR AS 仕入数, SIR_KIN AS 仕入金額, URI_SUR AS 売上数, URI_KIN AS 売上金額, " +
                " KON_ZAN_SUR AS 期末在庫数, KON_ZAN_KIN AS 期末在庫金額, " +
                " (SIR_KIN + NYUSYU_KIN + KANSEI_KIN - BUZAI_KIN - ZAIKO_KIN) AS 売上原価, " +
                " (URI_KIN - (SIR_KIN + NYUSYU_KIN + KANSEI_KIN - BUZAI_KIN - ZAIKO_KIN)) AS 損益 " +
                " FROM WLZ21_SONEKI_2 WHERE TANID = @p0 AND KAISYA_CD = @p1 " +
                " ORDER BY " + (cboSyukei.SelectedIndex > 0 ? "HIN_BNR_CD, " : "") + "HIN_CD";
            // @p0 and @p1 take the terminal ID and the company code, so only the rows this
            // terminal just built are listed. A negative result means the read failed, and the
            // spread keeps its old contents.
            if (FK01.gcnnMain.ExecuteAdapter(strSql, ref ds, "WLZ21", FK01.gstrTanmatu, FK01.gstrKaiCd) < 0)
            {
                MessageBox.Show("商品損益ワークの読み込みに失敗しました。", MDL_LZ21_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            spdList.ActiveSheet.DataSource = ds.Tables["WLZ21"];
        }
    }
}
