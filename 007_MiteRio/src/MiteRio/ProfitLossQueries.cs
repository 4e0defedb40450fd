/*
 * Builds SQL UPDATE statements for the work table WLZ21_SONEKI and runs them through
 * FK01.gcnnMain, limited to the current terminal (FK01.gstrTanmatu) and company (FK01.gstrKaiCd).
 * The first update copies the standard cost and purchase unit prices from M52_HIN. The two amount
 * updates then value the opening and closing stock by each row's inventory method, reading those
 * prices, so the price update must run before them. Each method returns 0 on success or -255 with
 * PO_ErrMsg set. The file also declares the Joken condition struct and the enums behind
 * MDL_LZ21_Main.m_Joken.
 */
using System;
using System.Diagnostics;
using System.Text;

namespace MiteRio
{
    static partial class ProfitLossQueries
    {

        // SQL 文字列リテラル用のエスケープ
        private static string SqlText(string value)
        {
            // Doubles single quotes so the value can sit inside a '...' SQL literal, so O'Neil
            // becomes O''Neil; null is treated as an empty string.
            return (value ?? "").Replace("'", "''");
        }

        // 商品損益ワーク 標準原価単価 の更新
        private static int FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki(ref string PO_ErrMsg)
        {

            StringBuilder sbSQL = new StringBuilder();

            // Failure code -255 stays the result unless execution reaches the success assignment
            // at the end of the try block.
            int FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki = -255;

            try
            {

                // Cleared first so a successful call hands back an empty message.
                PO_ErrMsg = "";

                // ********************************************
                // 商品損益ワーク 標準原価単価 の更新
                // ********************************************

                sbSQL.Length = 0;
                sbSQL.AppendLine(" UPDATE WLZ21_SONEKI SET ");


                // Because of the LEFT JOIN, a work row with no matching item gets 0 instead of
                // NULL, so the later multiplications give 0 rather than NULL.
                sbSQL.AppendLine(" HGEN_TNK_NUKI=ISNULL(M52.HGEN_TNK_NUKI,0), ");           // 標準原価単価（抜）
                sbSQL.AppendLine(" HSIR_TNK_NUKI=ISNULL(M52.HSIR_TNK_NUKI,0) ");            // 仕入単価（抜）

                sbSQL.AppendLine(" FROM ");
                sbSQL.AppendLine(" WLZ21_SONEKI AS WK ");

                sbSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ");
                sbSQL.AppendLine(" M52.HIN_CD = WK.HIN_CD AND  ");        // 品番
                sbSQL.AppendLine(" M52.KAISYA_CD = WK.KAISYA_CD ");        // 会社コード 

                sbSQL.AppendLine(" WHERE ");
                // Limits the update to this terminal's and company's rows, so other terminals
                // sharing the work table are left untouched.
                sbSQL.AppendLine(" WK.TANID = '" + SqlText(FK01.gstrTanmatu) + "' AND " + "WK.KAISYA_CD ='" + SqlText(FK01.gstrKaiCd) + "'  ");


                Com01 cCom01 = FK01.gcnnMain;
                string argSQL = sbSQL.ToString();
                int argSyoriKensu = 0;
                // A nonzero RunSql result means failure; the affected-row count is not checked, so
                // updating zero rows still counts as success.
                if (cCom01.RunSql(argSQL, ref argSyoriKensu) != 0)
                {

                    PO_ErrMsg = "商品損益ワーク標準原価単価の更新に失敗しました。";

                    return FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki;
                }

                // ********************************************
                // －－ 正常終了 －－
                // ********************************************

                FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki = 0;
            }
            catch (Exception e)
            {
                // Frame 0 is this method, so the message ends with its declaring type and name.
                PO_ErrMsg = e.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            return FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki;
        }

        // 商品損益ワーク 前在計算用金額 の更新（FROM）
        private static int FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From(ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();

            int FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From = -255;

            try
            {
                PO_ErrMsg = "";

                // ********************************************
                // 商品損益ワーク 前在計算用金額 の更新（FROM）
                // ********************************************

                sbSQL.Length = 0;
                sbSQL.AppendLine(" UPDATE WLZ21_SONEKI");
                sbSQL.AppendLine(" SET");
                sbSQL.AppendLine(" ZEN_ZAN_KIN_KEI =");


                // The CASE picks the valuation rule from TANA_HOU_NM; under standard cost, the
                // opening quantity is multiplied by the standard cost unit price.
                sbSQL.AppendLine(" CASE WHEN TANA_HOU_NM = '標準原価' THEN  ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.ZEN_ZAN_SUR * WLZ21_SONEKI.HGEN_TNK_NUKI)");


                sbSQL.AppendLine(" WHEN TANA_HOU_NM = '最終仕入' THEN");

                sbSQL.AppendLine(" CASE WHEN ");
                // Under last-purchase valuation, a zero LSR_TANKA_FROM falls back to the purchase
                // unit price: quantity 10 with price 120 gives 1200, while LSR_TANKA_FROM 150
                // gives 1500.
                sbSQL.AppendLine(" WLZ21_SONEKI.LSR_TANKA_FROM = 0 THEN ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.ZEN_ZAN_SUR * WLZ21_SONEKI.HSIR_TNK_NUKI)");
                sbSQL.AppendLine(" ELSE ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.ZEN_ZAN_SUR * WLZ21_SONEKI.LSR_TANKA_FROM)");
                sbSQL.AppendLine(" END");

                sbSQL.AppendLine(" WHEN TANA_HOU_NM = '倉庫移動平均' THEN  ");
                // Moving-average rows take the amount already stored in ZEN_ZAN_KIN_IDOU instead
                // of multiplying quantity by a price.
                sbSQL.AppendLine(" (WLZ21_SONEKI.ZEN_ZAN_KIN_IDOU)");


                sbSQL.AppendLine(" ELSE ");
                // Any other method, including a NULL TANA_HOU_NM (which no WHEN matches), is
                // valued at the purchase unit price.
                sbSQL.AppendLine(" (WLZ21_SONEKI.ZEN_ZAN_SUR * WLZ21_SONEKI.HSIR_TNK_NUKI)");


                sbSQL.AppendLine(" END");


                sbSQL.AppendLine(" FROM M52_HIN AS M52");

                sbSQL.AppendLine(" WHERE");
                sbSQL.AppendLine(" WLZ21_SONEKI.TANID = '" + SqlText(FK01.gstrTanmatu) + "' AND");
                //会社コード
                sbSQL.AppendLine(" WLZ21_SONEKI.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'");


                Com01 cCom01 = FK01.gcnnMain;
                string argSQL = sbSQL.ToString();
                int argSyoriKensu = 0;
                if (cCom01.RunSql(argSQL, ref argSyoriKensu) != 0)
                {
                    PO_ErrMsg = "商品損益ワーク計算用金額（FROM）の更新に失敗しました。";
                    return FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From;
                }

                // ********************************************
                // －－ 正常終了 －－
                // ********************************************

                FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From = 0;
            }

            catch (Exception e)
            {
                PO_ErrMsg = e.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            return FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From;
        }


        // 商品損益ワーク 前在計算用金額 の更新（TO）
        private static int FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To(ref string PO_ErrMsg)
        {
            StringBuilder sbSQL = new StringBuilder();

            int FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To = -255;

            try
            {

                PO_ErrMsg = "";

                // ********************************************
                // 商品損益ワーク 前在計算用金額 の更新（TO）
                // ********************************************

                sbSQL.Length = 0;

                sbSQL.AppendLine(" UPDATE WLZ21_SONEKI");
                sbSQL.AppendLine(" SET");
                // Same rules as the FROM update, but applied to the closing quantity KON_ZAN_SUR,
                // with LSR_TANKA_TO as the last-purchase price.
                sbSQL.AppendLine(" KON_ZAN_KIN_KEI =");

                sbSQL.AppendLine(" CASE WHEN TANA_HOU_NM = '標準原価' THEN  ");
                sbSQL.AppendLine("(WLZ21_SONEKI.KON_ZAN_SUR * WLZ21_SONEKI.HGEN_TNK_NUKI)");
                sbSQL.AppendLine("");

                sbSQL.AppendLine(" WHEN TANA_HOU_NM = '最終仕入' THEN");

                // Example: closing quantity 4, LSR_TANKA_TO 0 and HSIR_TNK_NUKI 80 gives 320; with
                // LSR_TANKA_TO 90 it gives 360.
                sbSQL.AppendLine(" CASE WHEN WLZ21_SONEKI.LSR_TANKA_TO =  0 THEN ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.KON_ZAN_SUR * WLZ21_SONEKI.HSIR_TNK_NUKI)");
                sbSQL.AppendLine(" ELSE (WLZ21_SONEKI.KON_ZAN_SUR * WLZ21_SONEKI.LSR_TANKA_TO)");
                sbSQL.AppendLine(" END");

                sbSQL.AppendLine(" WHEN TANA_HOU_NM = '倉庫移動平均' THEN  ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.KON_ZAN_KIN_IDOU)");

                sbSQL.AppendLine(" ELSE ");
                sbSQL.AppendLine(" (WLZ21_SONEKI.KON_ZAN_SUR * WLZ21_SONEKI.HSIR_TNK_NUKI)");
                sbSQL.AppendLine(" END");


                sbSQL.AppendLine(" FROM M52_HIN AS M52");

                sbSQL.AppendLine(" WHERE");
                sbSQL.AppendLine(" WLZ21_SONEKI.TANID = '" + SqlText(FK01.gstrTanmatu) + "' AND");
                //会社コード
                sbSQL.AppendLine(" WLZ21_SONEKI.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'");

                Com01 cCom01 = FK01.gcnnMain;
                string argSQL = sbSQL.ToString();
                int argSyoriKensu = 0;
                if (cCom01.RunSql(argSQL, ref argSyoriKensu) != 0)
                {
                    PO_ErrMsg = "商品損益ワーク計算用金額（TO）の更新に失敗しました。";
                    return FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To;
                }
                // ********************************************
                // －－ 正常終了 －－
                // ********************************************

                FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To = 0;
            }

            catch (Exception e)
            {
                PO_ErrMsg = e.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            return FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To;
        }

        /// <summary>
        /// Holds the report conditions. A default instance has null strings and zero-valued enums,
        /// so Initialize should be called before fields are read.
        /// </summary>
        public struct Joken
        {
            public PrintSortType ReportType;
            public DisplayModeKind DisplayMode;
            public ZaiChoku ZaiChokuFl;
            public string KikanFrZen;
            public string KikanFr;
            public string KikanTo;
            public string ItemCodeFrom;
            public string ItemCodeTo;
            public string ItemType1;
            public string ItemType2;
            public string ItemType3;
            public string ItemType4;
            public string ItemType5;
            public bool Ritubasui;
            public int Ritu;
            public RituSwitch RituSwitch;
            public bool JogaiZero;
            public Sort Sort;
            public Reyout Reyout;
            public int ItemClassNo;
            public void Initialize()
            {
                // ItemReport is the seventh member, value 6, of PrintSortType.
                ReportType = PrintSortType.ItemReport;
                DisplayMode = DisplayModeKind.ZaikoChoku;
                ZaiChokuFl = ZaiChoku.Zaiko;
                KikanFrZen = "";
                KikanFr = "";
                KikanTo = "";
                ItemCodeFrom = "";
                ItemCodeTo = "";
                ItemType1 = "";
                ItemType2 = "";
                ItemType3 = "";
                ItemType4 = "";
                ItemType5 = "";
                Ritubasui = false;
                Ritu = 0;
                RituSwitch = RituSwitch.Over;
                JogaiZero = false;
                Sort = Sort.Cd;
                Reyout = Reyout.Keiri;
                // ItemClassNo starts at 1 rather than 0.
                ItemClassNo = 1;
            }
        }

        public enum PrintSortType { ClassPart1, ClassPart2, ClassPart3, ClassPart4, ClassPart5, ClassPart6, ItemReport }
        public enum DisplayModeKind { ZaikoChoku, Stock, Choku, TowLine }
        /// <summary>
        /// Zaiko is set to 1, so default(ZaiChoku) is 0, which is no named member; Initialize sets
        /// Zaiko explicitly for that reason.
        /// </summary>
        public enum ZaiChoku { Zaiko = 1, Choku }
        public enum RituSwitch { Over, Under }
        public enum Reyout { Keiri, Sales }
        public enum Sort { Cd, SonekiKin, SonekiRitu }
    }
}
