/*
 * Builds the two work tables behind the item profit and loss list, one SQL statement per step.
 * Each step runs through RunWorkSql with the same positional parameters from WorkParams, which
 * reads the shared MDL_LZ21_Main.m_Joken. The stock work table WLZ21_SONEKI holds rows per
 * warehouse and item. Its steps roll receipts and issues onto the starting balances up to the day
 * before the period and up to the period's last day, name the valuation method and trace the last
 * purchase. FncInsert_WLZ21_SONEKI_2 then sums those rows per item into WLZ21_SONEKI_2, and
 * further steps add items that only have sales, purchases or production and fill in the period
 * totals. Every statement is limited to the current terminal and company through SqlWk, and
 * several steps read columns that earlier steps wrote, so they must run in dependency order.
 */
using System;
using System.Text;
using System.Diagnostics;

namespace MiteRio
{
    //********************************************************************************
    //*  商品損益ワーク作成（RebuildWorkTables から呼ばれる各工程）
    //*  WLZ21_SONEKI   : 倉庫・商品別の在庫（前期末・期末の数量と金額、評価方法、最終仕入単価）
    //*  WLZ21_SONEKI_2 : 商品別の損益（在庫・売上・仕入・入出庫・生産の数量と金額）
    //*  前期末 = 期間開始前日（KikanFrZen）まで、期末 = 期間終了日（KikanTo）まで
    //********************************************************************************
    static partial class ProfitLossQueries
    {

        #region 在庫ワーク（WLZ21_SONEKI）

        // 商品損益ワーク 前期末在庫数 の更新
        private static int FncUpdate_WLZ21_SONEKI_ZenRui_Sur(ref string PO_ErrMsg)
        {
            // Opening quantity is the starting balance plus every movement after that warehouse's
            // start date, up to @p2, the day before the period. For example, a start balance of 10
            // with +8 and -3 afterwards gives 15. A row without movements gets the start balance
            // alone, because ISNULL turns the missing join into 0.
            return RunWorkSql(SqlUpdateRuikei("ZEN_ZAN_SUR = W.ST_KAZN_SUR + ISNULL(R.SUR,0)", "@p2"),
                              "商品損益ワーク前期末在庫数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 商品損益ワーク 前期末在庫金額（移動平均）の更新
        private static int FncUpdate_WLZ21_SONEKI_ZenRui_Kin(ref string PO_ErrMsg)
        {
            // Runs the same roll-up on the tax-excluded amounts and writes it to the
            // moving-average column. The subtotal is matched on warehouse and item, so each
            // warehouse keeps its own amount.
            return RunWorkSql(SqlUpdateRuikei("ZEN_ZAN_KIN_IDOU = W.ST_KAZN_KIN_NUKI + ISNULL(R.ZEIOFF,0)", "@p2"),
                              "商品損益ワーク前期末在庫金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 商品損益ワーク 期末在庫数 の更新
        private static int FncUpdate_WLZ21_SONEKI_KonRui_Sur(ref string PO_ErrMsg)
        {
            // Works like the opening quantity except that the cut-off is @p4, the last day of the
            // period, so movements inside the period are included.
            return RunWorkSql(SqlUpdateRuikei("KON_ZAN_SUR = W.ST_KAZN_SUR + ISNULL(R.SUR,0)", "@p4"),
                              "商品損益ワーク期末在庫数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 商品損益ワーク 期末在庫金額（移動平均）の更新
        private static int FncUpdate_WLZ21_SONEKI_KonRui_Kin(ref string PO_ErrMsg)
        {
            return RunWorkSql(SqlUpdateRuikei("KON_ZAN_KIN_IDOU = W.ST_KAZN_KIN_NUKI + ISNULL(R.ZEIOFF,0)", "@p4"),
                              "商品損益ワーク期末在庫金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 前期末在庫数が０の行は在庫金額（移動平均）も０
        private static int FncUpdate_WLZ21_SONEKI_ZonZanKinZero(ref string PO_ErrMsg)
        {
            // Must run after the opening quantity and amount steps, because it overwrites the
            // amount based on the quantity already stored. A row whose quantity nets to 0 but
            // whose amounts do not, such as +5 at 100 and -5 at 90, ends with 0 rather than 10.
            return RunWorkSql(new StringBuilder(" UPDATE WLZ21_SONEKI SET ZEN_ZAN_KIN_IDOU = 0 WHERE ZEN_ZAN_SUR = 0 AND " + SqlWk("")),
                              "商品損益ワーク前期末在庫金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 期末在庫数が０の行は在庫金額（移動平均）も０
        private static int FncUpdate_WLZ21_SONEKI_KonZanKinZero(ref string PO_ErrMsg)
        {
            // Applies the same rule to the closing columns, so it must follow the closing quantity
            // and amount steps.
            return RunWorkSql(new StringBuilder(" UPDATE WLZ21_SONEKI SET KON_ZAN_KIN_IDOU = 0 WHERE KON_ZAN_SUR = 0 AND " + SqlWk("")),
                              "商品損益ワーク期末在庫金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 棚卸評価方法名の更新（1:在庫ワーク 2:損益ワーク）
        private static int FncUpdate_WLZ21_SONEKI_Tana_Hou(int PI_Kbn, ref string PO_ErrMsg)
        {
            // PI_Kbn 1 updates the stock work table, and every other value updates the profit and
            // loss work table.
            string strTbl = (PI_Kbn == 1) ? "WLZ21_SONEKI" : "WLZ21_SONEKI_2";
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE " + strTbl + " SET ");
            // 評価方法の名前は在庫1次ワーク（BI01）と同じ
            sbSQL.AppendLine(" TANA_HOU_NM = (CASE HN.TANA_HOU WHEN 0 THEN '標準原価' WHEN 1 THEN '最終仕入' WHEN 2 THEN '移動平均' WHEN 12 THEN '倉庫移動平均' ELSE 'なし' END) ");
            sbSQL.AppendLine(" FROM " + strTbl + " AS W ");
            // The join is LEFT, so an item missing from M52_HIN yields a null TANA_HOU, which
            // matches no WHEN and falls to the ELSE name. The last-purchase steps select rows by
            // the exact name 最終仕入, so this step must run before them.
            sbSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = W.HIN_CD AND HN.KAISYA_CD = W.KAISYA_CD ");
            sbSQL.AppendLine(" WHERE " + SqlWk("W."));
            return RunWorkSql(sbSQL, "商品損益ワーク評価方法の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 最終仕入日・データNo・行No・単価（前期末時点）
        private static int FncUpdate_WLZ21_SONEKI_LsrSirYmd_From(ref string PO_ErrMsg)
        {
            // The From chain uses @p2, the day before the period, as the latest allowed purchase
            // date. Its four steps must run in the order date, data No, line No, unit price,
            // because each one joins on the column the previous one wrote.
            return FncUpdate_LsrSirYmd("FROM", "@p2", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrDataNo_From(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrDataNo("FROM", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrLineNo_From(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrLineNo("FROM", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrTanka_From(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrTanka("FROM", ref PO_ErrMsg);
        }

        // 最終仕入日・データNo・行No・単価（期末時点）
        private static int FncUpdate_WLZ21_SONEKI_LsrSirYmd_To(ref string PO_ErrMsg)
        {
            // The To chain works the same way with @p4, the period end, and writes the _TO
            // columns.
            return FncUpdate_LsrSirYmd("TO", "@p4", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrDataNo_To(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrDataNo("TO", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrLineNo_To(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrLineNo("TO", ref PO_ErrMsg);
        }
        private static int FncUpdate_WLZ21_SONEKI_LsrTanka_To(ref string PO_ErrMsg)
        {
            return FncUpdate_LsrTanka("TO", ref PO_ErrMsg);
        }

        // 在庫増減数（期末在庫数 － 前期末在庫数）
        private static int FncUpdate_WLZ21_SONEKI_Zaiko_Sur(ref string PO_ErrMsg)
        {
            // Must run after both quantities are final. For example, an opening 15 and a closing
            // 12 give -3.
            return RunWorkSql(new StringBuilder(" UPDATE WLZ21_SONEKI SET ZAIKO_SUR = KON_ZAN_SUR - ZEN_ZAN_SUR WHERE " + SqlWk("")),
                              "商品損益ワーク在庫増減数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 在庫増減額（期末在庫金額 － 前期末在庫金額）
        private static int FncUpdate_WLZ21_SONEKI_Zaiko_Kin(ref string PO_ErrMsg)
        {
            // Subtracts the _KEI amount columns, so those must hold their final values before this
            // step. For example, 1200 at closing and 1500 at opening give -300.
            return RunWorkSql(new StringBuilder(" UPDATE WLZ21_SONEKI SET ZAIKO_KIN = KON_ZAN_KIN_KEI - ZEN_ZAN_KIN_KEI WHERE " + SqlWk("")),
                              "商品損益ワーク在庫増減額の更新に失敗しました。", ref PO_ErrMsg);
        }

        #endregion

        #region 損益ワーク（WLZ21_SONEKI_2）

        // 在庫ワークを商品別にまとめて損益ワークへ登録
        private static int FncInsert_WLZ21_SONEKI_2(ref string PO_ErrMsg)
        {
            // Collapses warehouse rows to one row per terminal, company and item: closing
            // quantities of 4 and 6 in two warehouses become 10, and ZAICHOKU_FL takes the largest
            // flag among them. This insert has no existence check, so it must come before the
            // other inserts, which skip items already present.
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" INSERT INTO WLZ21_SONEKI_2 (TANID, KAISYA_CD, HIN_CD, ZAICHOKU_FL, ");
            sbSQL.AppendLine(" ZEN_ZAN_SUR, ZEN_ZAN_KIN, KON_ZAN_SUR, KON_ZAN_KIN, ZAIKO_SUR, ZAIKO_KIN, TRK_YMD, MNT_YMD, INPMAN) ");
            sbSQL.AppendLine(" SELECT TANID, KAISYA_CD, HIN_CD, MAX(ZAICHOKU_FL), ");
            sbSQL.AppendLine(" SUM(ZEN_ZAN_SUR), SUM(ZEN_ZAN_KIN_KEI), SUM(KON_ZAN_SUR), SUM(KON_ZAN_KIN_KEI), SUM(ZAIKO_SUR), SUM(ZAIKO_KIN), ");
            sbSQL.AppendLine(" GETDATE(), GETDATE(), @p5 ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI ");
            sbSQL.AppendLine(" WHERE " + SqlWk(""));
            sbSQL.AppendLine(" GROUP BY TANID, KAISYA_CD, HIN_CD ");
            return RunWorkSql(sbSQL, "商品損益ワーク（在庫）の登録に失敗しました。", ref PO_ErrMsg);
        }

        // 期間内に仕入のある商品を損益ワークへ登録（未登録分）
        private static int FncInsert_WLZ21_SONEKI_2_Sir(ref string PO_ErrMsg)
        {
            // Adds items with purchases in the period that are not yet in the table. Only the key,
            // flag and audit columns are inserted; the totals come from the later update steps.
            return RunWorkSql(SqlInsert2("D31_SIR_HD", "D32_SIR_BD"), "商品損益ワーク（仕入）の登録に失敗しました。", ref PO_ErrMsg);
        }

        // 期間内に売上のある商品を損益ワークへ登録（未登録分）
        private static int FncInsert_WLZ21_SONEKI_2_Uri(ref string PO_ErrMsg)
        {
            return RunWorkSql(SqlInsert2("D11_URI_HD", "D12_URI_BD"), "商品損益ワーク（売上）の登録に失敗しました。", ref PO_ErrMsg);
        }

        // 期間内に生産のある商品を損益ワークへ登録（未登録分）
        private static int FncInsert_WLZ21_SONEKI_2_Prd(ref string PO_ErrMsg)
        {
            // A null header and body make SqlInsert2 read production movements from the
            // receipts-and-issues table instead of from slips.
            return RunWorkSql(SqlInsert2(null, null), "商品損益ワーク（生産）の登録に失敗しました。", ref PO_ErrMsg);
        }

        // 商品名・商品分類の更新
        private static int FncUpdate_WLZ21_SONEKI_2_Hin_Bnr_Nm(ref string PO_ErrMsg)
        {
            // The class number picks the item master column. ItemClassNo 3 joins on
            // HN.HIN_BNR_CD3, and the same number is bound as @p13 to pick the class kind in
            // M51_HIN_BNR.
            string strNo = Convert.ToString(MDL_LZ21_Main.m_Joken.ItemClassNo);
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI_2 SET ");
            // Both joins are LEFT and null results become a single space, so items without a
            // master row or class row still get a non-null name and class code.
            sbSQL.AppendLine(" HIN_RM = ISNULL(HN.HIN_RM, ' '), ");
            sbSQL.AppendLine(" HIN_BNR_CD = ISNULL(HNB.HIN_BNR_CD, ' '), ");
            sbSQL.AppendLine(" HIN_BNR_NM = ISNULL(HNB.HIN_BNR_NM, ' ') ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI_2 AS W ");
            sbSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = W.HIN_CD AND HN.KAISYA_CD = W.KAISYA_CD ");
            sbSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB ON HNB.HIN_BNR_KBN = @p13 AND HNB.HIN_BNR_CD = HN.HIN_BNR_CD" + strNo + " AND HNB.KAISYA_CD = HN.KAISYA_CD ");
            sbSQL.AppendLine(" WHERE " + SqlWk("W."));
            return RunWorkSql(sbSQL, "商品損益ワーク商品名の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 売上数（数量符号）
        private static int FncUpdate_WLZ21_SONEKI_2_Uri_Sur(ref string PO_ErrMsg)
        {
            // Each slip line counts as SUR times its slip type's quantity sign, so a line of 5
            // under a type whose SUR_FUGO is -1 takes 5 off the item's total.
            return RunWorkSql(SqlUpdateDen("URI_SUR", "SUM(B.SUR * DN.SUR_FUGO)", "D11_URI_HD", "D12_URI_BD"), "商品損益ワーク売上数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 売上金額（税抜・売掛符号）
        private static int FncUpdate_WLZ21_SONEKI_2_Uri_Kin(ref string PO_ErrMsg)
        {
            // Amounts use the tax-excluded ZEIOFF times the receivable sign. Items with no sales
            // in the period get 0 through ISNULL in SqlUpdateDen.
            return RunWorkSql(SqlUpdateDen("URI_KIN", "SUM(B.ZEIOFF * DN.URIK_FUGO)", "D11_URI_HD", "D12_URI_BD"), "商品損益ワーク売上金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 仕入数（数量符号）
        private static int FncUpdate_WLZ21_SONEKI_2_Sir_Sur(ref string PO_ErrMsg)
        {
            return RunWorkSql(SqlUpdateDen("SIR_SUR", "SUM(B.SUR * DN.SUR_FUGO)", "D31_SIR_HD", "D32_SIR_BD"), "商品損益ワーク仕入数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 仕入金額（税抜・買掛符号）
        private static int FncUpdate_WLZ21_SONEKI_2_Sir_Kin(ref string PO_ErrMsg)
        {
            return RunWorkSql(SqlUpdateDen("SIR_KIN", "SUM(B.ZEIOFF * DN.KAIK_FUGO)", "D31_SIR_HD", "D32_SIR_BD"), "商品損益ワーク仕入金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 入出庫数（受払の入出庫伝票）
        private static int FncUpdate_WLZ21_SONEKI_2_NyuSyu_Sur(ref string PO_ErrMsg)
        {
            // Only rows with slip class '7' are summed. The totals span all warehouses of the
            // item, because SqlUpdateUkeharai groups by item alone.
            return RunWorkSql(SqlUpdateUkeharai("NYUSYU_SUR = ISNULL(R.SUR,0)", "R31.DEN_BNR_CD = '7'"), "商品損益ワーク入出庫数の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 入出庫金額（受払の入出庫伝票）
        private static int FncUpdate_WLZ21_SONEKI_2_NyuSyu_Kin(ref string PO_ErrMsg)
        {
            return RunWorkSql(SqlUpdateUkeharai("NYUSYU_KIN = ISNULL(R.ZEIOFF,0)", "R31.DEN_BNR_CD = '7'"), "商品損益ワーク入出庫金額の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 部材消費数・金額（受払は出庫でマイナス、ワークには消費量をプラスで持つ）
        private static int FncUpdate_WLZ21_SONEKI_2_PrdBuzai_SurKin(ref string PO_ErrMsg)
        {
            // A total of -8 pieces worth -4000 is stored as 8 and 4000. An item without such
            // movements gets 0, because ISNULL runs before the sign change.
            return RunWorkSql(SqlUpdateUkeharai("BUZAI_SUR = ISNULL(R.SUR,0) * -1, BUZAI_KIN = ISNULL(R.ZEIOFF,0) * -1", "R31.DENKU_CD = 'A11'"), "商品損益ワーク部材消費の更新に失敗しました。", ref PO_ErrMsg);
        }

        // 完成品数・金額
        private static int FncUpdate_WLZ21_SONEKI_2_PrdKansei_SurKin(ref string PO_ErrMsg)
        {
            // Stores the period totals for slip type 'A10' with their own sign.
            return RunWorkSql(SqlUpdateUkeharai("KANSEI_SUR = ISNULL(R.SUR,0), KANSEI_KIN = ISNULL(R.ZEIOFF,0)", "R31.DENKU_CD = 'A10'"), "商品損益ワーク完成品の更新に失敗しました。", ref PO_ErrMsg);
        }

        #endregion

        #region SQL編集

        // ワークの自端末・自社の行（別名 PI_As は "W." など）
        private static string SqlWk(string PI_As)
        {
            // Returns text such as "W.TANID = @p0 AND W.KAISYA_CD = @p1 " with no trailing AND, so
            // callers put it last or add their own AND.
            return PI_As + "TANID = @p0 AND " + PI_As + "KAISYA_CD = @p1 ";
        }

        // 受払の日付（全社在庫計算基準日による）
        private static string SqlR31Ymd()
        {
            // The stock roll-up, the period totals and the production insert all use this choice,
            // so opening stock, closing stock and in-period movements are dated on the same basis.
            return (FK01.gunyZAIKO_KJN == FKDef.genmZaikoKjn.HaitYmd) ? "R31.INOUT_YMD" : "R31.DEN_YMD";
        }

        // 商品の絞込み（在庫データ登録と同じ条件。各条件は AND で終わる）
        private static string SqlHinJoken(string PI_As)
        {
            StringBuilder sb = new StringBuilder();
            // Each clause ends in AND, so the result can be empty or hold several clauses, and the
            // caller must always follow it with another condition.
            if (!string.IsNullOrEmpty(MDL_LZ21_Main.m_Joken.ItemCodeFrom)) sb.Append(" " + PI_As + "HIN_CD >= @p6 AND");
            if (!string.IsNullOrEmpty(MDL_LZ21_Main.m_Joken.ItemCodeTo)) sb.Append(" " + PI_As + "HIN_CD <= @p7 AND");
            string[] kbn = { MDL_LZ21_Main.m_Joken.ItemType1, MDL_LZ21_Main.m_Joken.ItemType2, MDL_LZ21_Main.m_Joken.ItemType3, MDL_LZ21_Main.m_Joken.ItemType4, MDL_LZ21_Main.m_Joken.ItemType5 };
            // Item types 1 to 5 bind to @p8 to @p12 in order, matching WorkParams. For example,
            // setting only ItemType2 adds "HIN_KBN2 = @p9 AND".
            for (int i = 0; i < kbn.Length; i++)
            {
                if (!string.IsNullOrEmpty(kbn[i])) sb.Append(" " + PI_As + "HIN_KBN" + (i + 1) + " = @p" + (8 + i) + " AND");
            }
            return sb.ToString();
        }

        // 在庫ワークへ受払の累計（在庫開始日の翌日～PI_YmdTo）を反映する
        private static StringBuilder SqlUpdateRuikei(string PI_Set, string PI_YmdTo)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET " + PI_Set);
            sbSQL.AppendLine(" FROM WLZ21_SONEKI AS W ");
            sbSQL.AppendLine(" LEFT JOIN ( ");
            sbSQL.AppendLine(" SELECT R31.SOUKO_CD, R31.HIN_CD, SUM(R31.SUR) AS SUR, SUM(R31.ZEIOFF) AS ZEIOFF ");
            sbSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ");
            // The inner join to the work table limits movements to this terminal's warehouse and
            // item pairs. It also supplies each pair's own start date ST_KAZN_YMD, so movements on
            // or before that date are left out.
            sbSQL.AppendLine(" INNER JOIN WLZ21_SONEKI AS WK ON WK.SOUKO_CD = R31.SOUKO_CD AND WK.HIN_CD = R31.HIN_CD AND WK.KAISYA_CD = R31.KAISYA_CD AND WK.TANID = @p0 ");
            sbSQL.AppendLine(" WHERE ");
            // 開始残高の行（伝票分類なし・データNo 0）は ST_KAZN_* に入っている
            sbSQL.AppendLine(" NOT (R31.DEN_BNR_CD = '' AND R31.DATA_NO = 0) AND ");
            sbSQL.AppendLine(" " + SqlR31Ymd() + " > WK.ST_KAZN_YMD AND ");
            sbSQL.AppendLine(" " + SqlR31Ymd() + " <= " + PI_YmdTo + " AND ");
            sbSQL.AppendLine(" R31.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY R31.SOUKO_CD, R31.HIN_CD ");
            // The join back onto the work rows is LEFT, so rows without movements stay and take 0
            // through ISNULL in PI_Set.
            sbSQL.AppendLine(" ) AS R ON R.SOUKO_CD = W.SOUKO_CD AND R.HIN_CD = W.HIN_CD ");
            sbSQL.AppendLine(" WHERE " + SqlWk("W."));
            return sbSQL;
        }

        // 損益ワークへ期間内の受払（PI_Where の伝票）の商品別合計を反映する
        private static StringBuilder SqlUpdateUkeharai(string PI_Set, string PI_Where)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI_2 SET " + PI_Set);
            sbSQL.AppendLine(" FROM WLZ21_SONEKI_2 AS W ");
            sbSQL.AppendLine(" LEFT JOIN ( ");
            sbSQL.AppendLine(" SELECT R31.HIN_CD, SUM(R31.SUR) AS SUR, SUM(R31.ZEIOFF) AS ZEIOFF ");
            sbSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ");
            sbSQL.AppendLine(" WHERE " + PI_Where + " AND ");
            // The period is inclusive at both ends, from @p3 to @p4, whereas the roll-up starts
            // strictly after the start date.
            sbSQL.AppendLine(" " + SqlR31Ymd() + " >= @p3 AND ");
            sbSQL.AppendLine(" " + SqlR31Ymd() + " <= @p4 AND ");
            sbSQL.AppendLine(" R31.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY R31.HIN_CD ");
            // The join is on item only, so every work row of the item gets the same total.
            sbSQL.AppendLine(" ) AS R ON R.HIN_CD = W.HIN_CD ");
            sbSQL.AppendLine(" WHERE " + SqlWk("W."));
            return sbSQL;
        }

        // 損益ワークへ期間内の伝票（売上・仕入）の商品別合計を反映する
        private static StringBuilder SqlUpdateDen(string PI_Col, string PI_Sum, string PI_Hd, string PI_Bd)
        {
            StringBuilder sbSQL = new StringBuilder();
            // PI_Col is overwritten on every row of this terminal, so running a step again
            // recomputes the value rather than adding to it.
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI_2 SET " + PI_Col + " = ISNULL(D.KEI,0) ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI_2 AS W ");
            sbSQL.AppendLine(" LEFT JOIN ( ");
            sbSQL.AppendLine(" SELECT B.HIN_CD, " + PI_Sum + " AS KEI ");
            sbSQL.AppendLine(" FROM " + PI_Hd + " AS H ");
            sbSQL.AppendLine(" INNER JOIN " + PI_Bd + " AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = H.KAISYA_CD ");
            // The inner join to C06_DENKU supplies the signs, and it drops lines whose slip type
            // has no row there.
            sbSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = B.KAISYA_CD ");
            // Slips are dated by the header DEN_YMD, whatever date basis SqlR31Ymd uses.
            sbSQL.AppendLine(" WHERE H.DEN_YMD >= @p3 AND H.DEN_YMD <= @p4 AND ");
            sbSQL.AppendLine(" H.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY B.HIN_CD ");
            sbSQL.AppendLine(" ) AS D ON D.HIN_CD = W.HIN_CD ");
            sbSQL.AppendLine(" WHERE " + SqlWk("W."));
            return sbSQL;
        }

        // 期間内に伝票（PI_Hd/PI_Bd、null は受払の生産伝票）のある商品のうち、損益ワークに無いものを登録する。
        // 在庫（ZaiChoku.Zaiko）は在庫管理する商品、直送（Choku）は在庫管理しない商品
        private static StringBuilder SqlInsert2(string PI_Hd, string PI_Bd)
        {
            // Stock mode writes flag '1' and takes items with ZAIKO_YOUHI 1. Direct mode writes
            // '2' and takes items with ZAIKO_YOUHI 0.
            bool bolChoku = (MDL_LZ21_Main.m_Joken.ZaiChokuFl == ZaiChoku.Choku);
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" INSERT INTO WLZ21_SONEKI_2 (TANID, KAISYA_CD, HIN_CD, ZAICHOKU_FL, TRK_YMD, MNT_YMD, INPMAN) ");
            // DISTINCT reduces an item that appears on several slips to a single inserted row.
            sbSQL.AppendLine(" SELECT DISTINCT @p0, HN.KAISYA_CD, HN.HIN_CD, '" + (bolChoku ? "2" : "1") + "', ");
            sbSQL.AppendLine(" GETDATE(), GETDATE(), @p5 ");
            if (PI_Hd != null)
            {
                sbSQL.AppendLine(" FROM " + PI_Hd + " AS H ");
                sbSQL.AppendLine(" INNER JOIN " + PI_Bd + " AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = H.KAISYA_CD ");
                sbSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = B.KAISYA_CD ");
                sbSQL.AppendLine(" WHERE H.DEN_YMD >= @p3 AND H.DEN_YMD <= @p4 AND ");
            }
            else
            {
                sbSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ");
                sbSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = R31.KAISYA_CD ");
                // Production movements are picked by slip class 'A' on the receipts table and
                // dated through SqlR31Ymd.
                sbSQL.AppendLine(" WHERE R31.DEN_BNR_CD = 'A' AND ");
                sbSQL.AppendLine(" " + SqlR31Ymd() + " >= @p3 AND " + SqlR31Ymd() + " <= @p4 AND ");
            }
            // The NOT EXISTS line follows SqlHinJoken's trailing AND, so the item filter stays
            // inside one WHERE.
            sbSQL.AppendLine(" HN.ZAIKO_YOUHI = " + (bolChoku ? "0" : "1") + " AND " + SqlHinJoken("HN."));
            // Items already present, from the stock roll-up or an earlier insert, are skipped, so
            // each item has one row per terminal and company.
            sbSQL.AppendLine(" NOT EXISTS (SELECT * FROM WLZ21_SONEKI_2 AS W WHERE W.HIN_CD = HN.HIN_CD AND " + SqlWk("W.") + ") AND ");
            sbSQL.AppendLine(" HN.KAISYA_CD = @p1 ");
            return sbSQL;
        }

        // 最終仕入日（単価更新する仕入伝区の数量単価行で PI_YmdTo 以前の最終伝票日付。評価方法が最終仕入の行のみ）
        private static int FncUpdate_LsrSirYmd(string PI_Sfx, string PI_YmdTo, ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();
            // Only rows valued by last purchase are updated. The inner join leaves a row unchanged
            // when it has no qualifying purchase up to the cut-off. The date is the latest per
            // item over all warehouses.
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET LSR_SIR_YMD_" + PI_Sfx + " = S1.MAX_SIR_YMD ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI AS WK1 ");
            sbSQL.AppendLine(" INNER JOIN ( ");
            sbSQL.AppendLine(" SELECT SB.HIN_CD, MAX(SH.DEN_YMD) AS MAX_SIR_YMD ");
            sbSQL.AppendLine(SqlSirFrom());
            sbSQL.AppendLine(" WHERE SH.DEN_YMD <= " + PI_YmdTo + " AND SH.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY SB.HIN_CD ");
            sbSQL.AppendLine(" ) AS S1 ON S1.HIN_CD = WK1.HIN_CD ");
            sbSQL.AppendLine(" WHERE WK1.TANA_HOU_NM = '最終仕入' AND " + SqlWk("WK1."));
            return RunWorkSql(sbSQL, "商品損益ワークの最終仕入日更新に失敗しました。", ref PO_ErrMsg);
        }

        // 最終仕入データNo（最終仕入日の伝票のうち最大のデータNo）
        private static int FncUpdate_LsrDataNo(string PI_Sfx, ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET LSR_DATA_NO_" + PI_Sfx + " = S1.MAX_DATA_NO ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI AS WK1 ");
            sbSQL.AppendLine(" INNER JOIN ( ");
            // When several purchase slips share the last date, the largest data No wins. The join
            // to the work table ties each purchase line to the date that FncUpdate_LsrSirYmd wrote
            // for the same suffix.
            sbSQL.AppendLine(" SELECT SB.HIN_CD, MAX(SH.DATA_NO) AS MAX_DATA_NO ");
            sbSQL.AppendLine(SqlSirFrom());
            sbSQL.AppendLine(" INNER JOIN WLZ21_SONEKI AS WK ON WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD AND ");
            sbSQL.AppendLine(" WK.LSR_SIR_YMD_" + PI_Sfx + " = SH.DEN_YMD AND WK.TANID = @p0 ");
            sbSQL.AppendLine(" WHERE SH.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY SB.HIN_CD ");
            sbSQL.AppendLine(" ) AS S1 ON S1.HIN_CD = WK1.HIN_CD ");
            sbSQL.AppendLine(" WHERE WK1.TANA_HOU_NM = '最終仕入' AND " + SqlWk("WK1."));
            return RunWorkSql(sbSQL, "商品損益ワークの最終仕入データNo更新に失敗しました。", ref PO_ErrMsg);
        }

        // 最終仕入行No（最終仕入データNoの伝票で商品の最大の行No）
        private static int FncUpdate_LsrLineNo(string PI_Sfx, ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET LSR_LINE_NO_" + PI_Sfx + " = S1.MAX_LINE_NO ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI AS WK1 ");
            sbSQL.AppendLine(" INNER JOIN ( ");
            sbSQL.AppendLine(" SELECT SB.HIN_CD, MAX(SB.LINE_NO) AS MAX_LINE_NO ");
            sbSQL.AppendLine(SqlSirFrom());
            sbSQL.AppendLine(" INNER JOIN WLZ21_SONEKI AS WK ON WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD AND ");
            sbSQL.AppendLine(" WK.LSR_DATA_NO_" + PI_Sfx + " = SB.DATA_NO AND WK.TANID = @p0 ");
            sbSQL.AppendLine(" WHERE SH.KAISYA_CD = @p1 ");
            sbSQL.AppendLine(" GROUP BY SB.HIN_CD ");
            sbSQL.AppendLine(" ) AS S1 ON S1.HIN_CD = WK1.HIN_CD ");
            sbSQL.AppendLine(" WHERE WK1.TANA_HOU_NM = '最終仕入' AND " + SqlWk("WK1."));
            return RunWorkSql(sbSQL, "商品損益ワークの最終仕入行No更新に失敗しました。", ref PO_ErrMsg);
        }

        // 最終仕入単価（内税伝票は税抜単価）
        private static int FncUpdate_LsrTanka(string PI_Sfx, ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();
            sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET LSR_TANKA_" + PI_Sfx + " = ");
            sbSQL.AppendLine(" (CASE SH.TAX_PROC_FL WHEN " + (int)FKDef.genmTaxProcFl.DenUti + " THEN SB.TANKA_ZEIOFF ELSE SB.TANKA END) ");
            sbSQL.AppendLine(" FROM WLZ21_SONEKI AS WK1 ");
            // The price row is found by the line No and data No written by the two previous steps,
            // plus item and company. A row whose line No was never set finds no match and keeps
            // its old price.
            sbSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON SB.LINE_NO = WK1.LSR_LINE_NO_" + PI_Sfx + " AND SB.DATA_NO = WK1.LSR_DATA_NO_" + PI_Sfx + " AND ");
            sbSQL.AppendLine(" SB.HIN_CD = WK1.HIN_CD AND SB.KAISYA_CD = WK1.KAISYA_CD ");
            sbSQL.AppendLine(" INNER JOIN D31_SIR_HD AS SH ON SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ");
            sbSQL.AppendLine(" WHERE WK1.TANA_HOU_NM = '最終仕入' AND " + SqlWk("WK1."));
            return RunWorkSql(sbSQL, "商品損益ワークの最終仕入単価更新に失敗しました。", ref PO_ErrMsg);
        }

        // 単価更新する仕入伝区の数量単価の仕入明細
        private static string SqlSirFrom()
        {
            // Returns only the FROM part, with aliases SH, SB and DN, and callers add their own
            // joins and WHERE. Lines whose unit-price flag or slip-type flag differs from the
            // listed enum values are never candidates.
            return " FROM D31_SIR_HD AS SH " +
                   " INNER JOIN D32_SIR_BD AS SB ON SB.TANKA_FL = " + (int)FKDef.genmTankaFl.parSur + " AND SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = SH.KAISYA_CD " +
                   " INNER JOIN C06_DENKU AS DN ON DN.TANKA_UPD_FL = " + (int)FKDef.genmTankaUpdFl.Kousin + " AND DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ";
        }

        // 工程のSQLを発行する。SQL の @p0～@p13 は WorkParams の値。戻り値 0:正常 -255:異常（PO_ErrMsg に理由）
        private static int RunWorkSql(StringBuilder PI_Sql, string PI_ErrMsg, ref string PO_ErrMsg)
        {
            try
            {
                // PO_ErrMsg is cleared first, so after a success it is always "".
                PO_ErrMsg = "";
                int rowCount = 0;
                // Every statement receives the full WorkParams array, even when it uses only a few
                // placeholders.
                if (FK01.gcnnMain.RunSql(PI_Sql.ToString(), ref rowCount, WorkParams()) != 0)
                {
                    PO_ErrMsg = PI_ErrMsg;
                    return -255;
                }
                return 0;
            }
            catch (Exception e)
            {
                // The message names the type and method one frame above RunWorkSql, which is the
                // step that called it, so a failure can be traced to its step.
                PO_ErrMsg = e.Message + "\r\n\r\n" + new StackTrace().GetFrame(1).GetMethod().ReflectedType + "\r\n" + new StackTrace().GetFrame(1).GetMethod().Name;
                return -255;
            }
        }

        // @p0 端末 @p1 会社 @p2 前期末日 @p3 期間開始 @p4 期間終了 @p5 入力担当者
        // @p6/@p7 商品コード範囲 @p8～@p12 商品区分1～5 @p13 商品分類区分
        private static object[] WorkParams()
        {
            // Array order defines the placeholder numbers, so a new parameter must be added at the
            // end as @p14 rather than inserted. Null condition strings are bound as "", and
            // ItemClassNo is bound as its decimal text.
            ProfitLossQueries.Joken jk = MDL_LZ21_Main.m_Joken;
            return new object[] { FK01.gstrTanmatu, FK01.gstrKaiCd, jk.KikanFrZen ?? "", jk.KikanFr ?? "", jk.KikanTo ?? "",
                                  FK01.gstrInpMan, jk.ItemCodeFrom ?? "", jk.ItemCodeTo ?? "",
                                  jk.ItemType1 ?? "", jk.ItemType2 ?? "", jk.ItemType3 ?? "", jk.ItemType4 ?? "", jk.ItemType5 ?? "",
                                  Convert.ToString(jk.ItemClassNo) };
        }

        #endregion
    }
}
