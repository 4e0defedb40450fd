/*
 * Rebuilds the profit-and-loss work tables for the current terminal id and company code. It first
 * deletes that terminal's and company's rows from WLZ21_SONEKI and WLZ21_SONEKI_2, then runs a
 * fixed chain of insert and update steps that fill them. The steps share the FK01 globals
 * (terminal id, company code, the main connection) and the report conditions in
 * MDL_LZ21_Main.m_Joken. Each step returns a negative value and sets PO_ErrMsg on failure, which
 * stops the chain. After each step the progress form is advanced and repainted, and a cancel click
 * ends the run between steps. The order matters: the opening-balance update works on rows that the
 * inventory insert has just put into WLZ21_SONEKI.
 */
using System;
using System.Text;
using System.Diagnostics;
using System.Windows.Forms;
using System.Data.SqlClient;
using GrapeCity.Win.Editors;
using MiteRio;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio;

static partial class ProfitLossQueries
{
    /// <summary>
    /// Runs the whole rebuild and returns 0 when every step finishes, or -255 on a failed step, a
    /// cancel or an exception. PO_ErrMsg then holds the reason. Each step is called only if the one
    /// before it returned a non-negative value, so a step can rely on the earlier steps having
    /// completed. Rows written by finished steps stay in the tables after a failure or cancel,
    /// because nothing here rolls them back. The next call's DELETEs remove them.
    /// </summary>
    public static int RebuildWorkTables(ref string PO_ErrMsg)
    {
        StringBuilder stbSql = new StringBuilder();
        // Starts as the failure value, and every goto to ExitFunction returns it unchanged. Only
        // the success path at the end sets 0.
        int functionReturnValue = -255;
        int rowCount = 0;
        try
        {
            // エラーメッセージ初期化
            PO_ErrMsg = "";

            // バー初期化
            MDL_LZ21_Main.m_frmSyori.SetBarValue(36, 0, 0);

            // ワークテーブルクリア
            stbSql.Length = 0;
            // Deletes only this terminal's rows for this company, so runs from other terminals or
            // companies in the same table are left alone. The values are concatenated directly
            // into the SQL text.
            stbSql.Append("DELETE FROM WLZ21_SONEKI WHERE TANID = '" + FK01.gstrTanmatu + "' AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

            // SQL発行
            rowCount = 0;
            // For the clears, any non-negative result from RunSql counts as success, so deleting
            // zero rows on a first run is not an error.
            if (FK01.gcnnMain.RunSql(stbSql.ToString(), ref rowCount) < 0)
            {
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました";
                goto ExitFunction;
            }

            // ワークテーブルクリア
            stbSql.Length = 0;
            // The second work table is cleared here too, before anything is inserted, so the later
            // inserts into WLZ21_SONEKI_2 start from an empty set for this terminal and company.
            stbSql.Append("DELETE FROM WLZ21_SONEKI_2 WHERE TANID = '" + FK01.gstrTanmatu + "' AND KAISYA_CD = '" + FK01.gstrKaiCd + "'");

            // SQL発行
            rowCount = 0;
            if (FK01.gcnnMain.RunSql(stbSql.ToString(), ref rowCount) < 0)
            {
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました";
                goto ExitFunction;
            }

            // In the Choku case the inventory insert is skipped. Because the first work table was
            // just cleared, the following updates on WLZ21_SONEKI then find none of this
            // terminal's rows from this run.
            if (MDL_LZ21_Main.m_Joken.ZaiChokuFl != ZaiChoku.Choku)
            {
                // 商品別損益ワークに在庫データ登録
                if (FncInsert_WLZ21_SONEKI_All(ref PO_ErrMsg) < 0)
                {
                    // The helper has already written its own message into PO_ErrMsg, so the jump
                    // only carries -255 out.
                    goto ExitFunction;
                }

                // バー増加
                MDL_LZ21_Main.m_frmSyori.CountUp(0);
                // Pumps pending window messages so the progress form repaints and a click on its
                // cancel button can set CancelClicked before the check below. Cancel is seen only
                // between steps, never while a SQL statement is running.
                Application.DoEvents(); // 画面描画
                // On cancel the method returns -255 with a fixed message, and the work tables keep
                // whatever the finished steps wrote.
                if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
                {
                    PO_ErrMsg = "処理を中止しました。";
                    goto ExitFunction;
                }
            }

            // 開始残高更新
            if (FncMakeWk1_KaisiZan(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前々期迄中入残高数取得
            if (FncUpdate_WLZ21_SONEKI_ZenRui_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前々期迄中入残高金額取得
            if (FncUpdate_WLZ21_SONEKI_ZenRui_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //今期迄中出残高数取得
            if (FncUpdate_WLZ21_SONEKI_KonRui_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //今期迄中出残高金額取得
            if (FncUpdate_WLZ21_SONEKI_KonRui_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前期迄在庫金額０
            if (FncUpdate_WLZ21_SONEKI_ZonZanKinZero(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //今期迄在庫金額０
            if (FncUpdate_WLZ21_SONEKI_KonZanKinZero(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //開始在庫抽出（棚卸計算方式が法定棚の場合）
            if (FncUpdate_WLZ21_SONEKI_Tana_Hou(1, ref PO_ErrMsg) < 0)
            {
                // Tana_Hou runs twice: with 1 here, before the second work table is filled, and
                // with 2 later, after the item-class name update. The argument is the only
                // difference between the two calls.
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入最終日
            //　　後受時　　終売上最終日
            if (FncUpdate_WLZ21_SONEKI_LsrSirYmd_From(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入伝票番号
            //　　後受時　　終売上伝票番号
            if (FncUpdate_WLZ21_SONEKI_LsrDataNo_From(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入行番号
            //　　後受時　　終売上行番号
            if (FncUpdate_WLZ21_SONEKI_LsrLineNo_From(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入単価
            //　　後受時　　終売上単価
            if (FncUpdate_WLZ21_SONEKI_LsrTanka_From(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入最終日
            //　　後受時　　終売上最終日
            if (FncUpdate_WLZ21_SONEKI_LsrSirYmd_To(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入伝票番号
            //　　後受時　　終売上伝票番号
            if (FncUpdate_WLZ21_SONEKI_LsrDataNo_To(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入行番号
            //　　後受時　　終売上行番号
            if (FncUpdate_WLZ21_SONEKI_LsrLineNo_To(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前受時　　　　終仕入単価
            //　　後受時　　終売上単価
            if (FncUpdate_WLZ21_SONEKI_LsrTanka_To(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            // This step sits between the last-transaction lookups above and the closing quantity
            // and amount steps below. Keep it in that place when reordering the chain.
            if (FncUpdate_WLZ21_SONEKI_Hgen_Tan_Nuki(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //期末数量
            if (FncUpdate_WLZ21_SONEKI_Zaiko_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //前期末在庫金額
            if (FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_From(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //期末在庫金額
            if (FncUpdate_WLZ21_SONEKI_Zen_Zan_Kin_Kei_To(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //期末在庫金額
            if (FncUpdate_WLZ21_SONEKI_Zaiko_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            // From here the chain moves to the second work table. It inserts the base rows first,
            // then the purchase, sales and production rows, and only after that runs the updates
            // that fill in names, quantities and amounts on those rows.
            if (FncInsert_WLZ21_SONEKI_2(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            //バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //仕入ワークデータ挿入

            if (FncInsert_WLZ21_SONEKI_2_Sir(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //売上ワークデータ挿入

            if (FncInsert_WLZ21_SONEKI_2_Uri(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //生産ワークデータ挿入

            if (FncInsert_WLZ21_SONEKI_2_Prd(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク品番番枝名：受払から取得

            if (FncUpdate_WLZ21_SONEKI_2_Hin_Bnr_Nm(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //当期末在庫金額
            if (FncUpdate_WLZ21_SONEKI_Tana_Hou(2, ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク売上数
            if (FncUpdate_WLZ21_SONEKI_2_Uri_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク売上金額
            if (FncUpdate_WLZ21_SONEKI_2_Uri_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク仕入数
            if (FncUpdate_WLZ21_SONEKI_2_Sir_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク仕入金額
            if (FncUpdate_WLZ21_SONEKI_2_Sir_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク入出数
            if (FncUpdate_WLZ21_SONEKI_2_NyuSyu_Sur(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク入出金額
            if (FncUpdate_WLZ21_SONEKI_2_NyuSyu_Kin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク部材消費金額及び数量
            if (FncUpdate_WLZ21_SONEKI_2_PrdBuzai_SurKin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }

            //商品別損益ワーク完成品数量及び金額
            if (FncUpdate_WLZ21_SONEKI_2_PrdKansei_SurKin(ref PO_ErrMsg) < 0)
            {
                goto ExitFunction;
            }

            // バー増加
            MDL_LZ21_Main.m_frmSyori.CountUp(0);
            Application.DoEvents(); // 画面描画
            if (MDL_LZ21_Main.m_frmSyori.CancelClicked == true)
            {
                PO_ErrMsg = "処理を中止しました。";
                goto ExitFunction;
            }


            // Reaching here means every step ran. That is 36 CountUp(0) calls, or 35 when the
            // inventory insert was skipped, and 36 is also the value passed to SetBarValue at the
            // start.
            functionReturnValue = 0;
            return functionReturnValue;
            //========================================================================================
        }
        catch (Exception ex)
        {
            Exception excep = ex;
            // GetFrame(0) of a fresh StackTrace is the current method, so the message ends with
            // this class's type name and the method name under the exception text.
            StackFrame frame = new StackTrace().GetFrame(0);
            PO_ErrMsg = excep.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        }

    // Both the goto jumps and the fall-through from the catch block arrive here.
    // functionReturnValue is still -255 on every one of those paths.
    ExitFunction:
        return functionReturnValue;
    }


    /// <summary>商品別損益ワーク在庫データ登録</summary>
    private static int FncInsert_WLZ21_SONEKI_All(ref string PO_ErrMsg)
    {
        // Seeds WLZ21_SONEKI with one row per warehouse and item, plus item class when the report
        // is not the item report. It reads R31_SOUKO_HIN rows of the current company that pass the
        // report filters. Returns 0 only when RunSql returns exactly 0, otherwise -255 with a
        // message.
        StringBuilder stbSql = new StringBuilder();
        int functionReturnValue = -255;
        int rowCount = 0;

        // The SQL is built in three places that must agree: the INSERT column list, the SELECT
        // list and the GROUP BY. Each of them checks ReportType != PrintSortType.ItemReport the
        // same way. Changing the condition in only one place breaks the column count or the
        // grouping.
        try
        {
            // エラーメッセージ初期化
            PO_ErrMsg = "";

            // SQL文字列作成
            stbSql.Length = 0;
            // INSERT ... SELECT writes all rows in one statement, so the seeding either succeeds
            // as a whole or reports one failure.
            stbSql.AppendLine("INSERT INTO WLZ21_SONEKI");
            stbSql.AppendLine(" (");
            stbSql.AppendLine("TANID, ");
            stbSql.AppendLine("KAISYA_CD, ");
            stbSql.AppendLine("ZAICHOKU_FL, ");
            stbSql.AppendLine("SOUKO_CD, ");
            stbSql.AppendLine("HIN_CD, ");
            stbSql.AppendLine("KAISYA_RYK, ");
            stbSql.AppendLine("HIN_RM, ");
            // The two class columns are written only for reports other than the item report. For
            // the item report they are left out of the column list altogether.
            if (MDL_LZ21_Main.m_Joken.ReportType != PrintSortType.ItemReport)
            {
                stbSql.AppendLine("HIN_BNR_CD, ");
                stbSql.AppendLine("HIN_BNR_NM, ");
            }
            stbSql.AppendLine("ST_KAZN_YMD, ");
            stbSql.AppendLine(" TRK_YMD , ");
            stbSql.AppendLine(" MNT_YMD , ");
            stbSql.AppendLine("INPMAN");
            stbSql.AppendLine(") ");

            // GROUP BY already gives one row per warehouse, item, name and class, and the constant
            // columns are the same on every row.
            stbSql.AppendLine("SELECT DISTINCT ");
            stbSql.AppendLine(" '" + FK01.gstrTanmatu + "' AS TANID,");
            stbSql.AppendLine(" '" + FK01.gstrKaiCd + "' AS KAISYA_CD,");
            // Every seeded row gets the literal ZAICHOKU_FL of '1'. This insert only runs when the
            // condition is not Choku.
            stbSql.AppendLine(" '1' AS ZAICHOKU_FL,");
            stbSql.AppendLine(" R31.SOUKO_CD AS SOUKO_CD,");
            stbSql.AppendLine(" R31.HIN_CD,");
            stbSql.AppendLine(" '" + FK01.gstrKaiRyk + "' AS KAISYA_RYK,");
            // A missing item name becomes a single space rather than NULL. The class code and name
            // below get the same treatment when the class join finds no match.
            stbSql.AppendLine(" IsNull(HN.HIN_RM, ' '),");
            if (MDL_LZ21_Main.m_Joken.ReportType != PrintSortType.ItemReport)
            {
                stbSql.AppendLine(" IsNull(HNB.HIN_BNR_CD, ' '),");
                stbSql.AppendLine(" IsNull(HNB.HIN_BNR_NM, ' '),");
            }
            // Every row gets the same inventory start date from FK01, stored as ST_KAZN_YMD.
            stbSql.AppendLine(" '" + FK01.gunyZAIKO_KAISI_YMD + "',");
            // The server time is fetched once for TRK_YMD and again for MNT_YMD, and each result
            // is embedded as a quoted string literal.
            stbSql.AppendLine("'" + FK01.gcnnMain.GetSvrTime(false) + "',");
            stbSql.AppendLine("'" + FK01.gcnnMain.GetSvrTime(false) + "',");
            stbSql.AppendLine(" '" + FK01.gstrInpMan + "' AS INPMAN ");
            stbSql.AppendLine("FROM");
            stbSql.AppendLine(" R31_SOUKO_HIN AS R31 ");
            stbSql.AppendLine(" INNER JOIN M52_HIN AS HN ON");
            stbSql.AppendLine(" HN.HIN_CD = R31.HIN_CD AND");
            stbSql.AppendLine(" HN.KAISYA_CD = R31.KAISYA_CD");
            if (MDL_LZ21_Main.m_Joken.ReportType != PrintSortType.ItemReport)
            {
                stbSql.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB ON");
                stbSql.AppendLine(" HNB.HIN_BNR_KBN = '" + Conversions.ToString(MDL_LZ21_Main.m_Joken.ItemClassNo) + "' AND");
                // The item's class column is chosen by appending the class number to the column
                // name. For example, an ItemClassNo of 2 joins on HIN_BNR_KBN = '2' and
                // HNB.HIN_BNR_CD = HN.HIN_BNR_CD2. Because the join is LEFT OUTER, items with no
                // matching class row are still inserted, with space-filled class fields.
                stbSql.AppendLine(" HNB.HIN_BNR_CD = HN.HIN_BNR_CD" + Conversions.ToString(MDL_LZ21_Main.m_Joken.ItemClassNo) + " AND");
                stbSql.AppendLine(" HNB.KAISYA_CD = HN.KAISYA_CD");
            }
            stbSql.AppendLine("WHERE ");
            // Only items whose ZAIKO_YOUHI is 1 are taken. Every filter line ends in AND, which
            // the final company condition closes.
            stbSql.AppendLine(" HN.ZAIKO_YOUHI = " + Conversions.ToString(1) + " AND");

            // Operators.CompareString treats null and "" as equal, so an empty or null condition
            // adds no filter. For example, ItemCodeFrom "A100" with an empty ItemCodeTo adds only
            // R31.HIN_CD >= 'A100'.
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemCodeFrom, "", false) != 0)
            {
                // The user-entered condition values go through EscapeSqlText so that an embedded
                // quote stays inside the string literal. The item-code range is compared as text
                // on HIN_CD.
                stbSql.AppendLine(" R31.HIN_CD >= '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemCodeFrom) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemCodeTo, "", false) != 0)
            {
                stbSql.AppendLine(" R31.HIN_CD <= '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemCodeTo) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemType1, "", false) != 0)
            {
                stbSql.AppendLine(" HN.HIN_KBN1 = '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemType1) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemType2, "", false) != 0)
            {
                stbSql.AppendLine(" HN.HIN_KBN2 = '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemType2) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemType3, "", false) != 0)
            {
                stbSql.AppendLine(" HN.HIN_KBN3 = '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemType3) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemType4, "", false) != 0)
            {
                stbSql.AppendLine(" HN.HIN_KBN4 = '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemType4) + "' AND");
            }
            if (Operators.CompareString(MDL_LZ21_Main.m_Joken.ItemType5, "", false) != 0)
            {
                stbSql.AppendLine(" HN.HIN_KBN5 = '" + EscapeSqlText(MDL_LZ21_Main.m_Joken.ItemType5) + "' AND");
            }
            // The company-wide inventory basis decides which date column is cut off at KikanTo.
            // INOUT_YMD is used when the basis is HaitYmd, and DEN_YMD otherwise. Both comparisons
            // include KikanTo itself.
            if (FK01.gunyZAIKO_KJN == FKDef.genmZaikoKjn.HaitYmd) //全社在庫計算基準日
            {
                stbSql.AppendLine(" R31.INOUT_YMD <= '" + EscapeSqlText(Convert.ToString(MDL_LZ21_Main.m_Joken.KikanTo)) + "' AND ");
            }
            else
            {
                stbSql.AppendLine(" R31.DEN_YMD <= '" + EscapeSqlText(Convert.ToString(MDL_LZ21_Main.m_Joken.KikanTo)) + "' AND ");
            }
            // The company condition is always appended last and has no trailing AND, so the WHERE
            // clause is valid whichever optional filters were added above it.
            stbSql.AppendLine(" R31.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

            //グループ化指定
            stbSql.AppendLine(" GROUP BY");
            // The grouping keys match the non-constant SELECT columns. If a selected column is
            // added without a matching GROUP BY entry or aggregate, the statement fails.
            stbSql.AppendLine(" R31.SOUKO_CD,");
            stbSql.AppendLine(" R31.HIN_CD,");
            stbSql.AppendLine(" HN.HIN_RM,");
            if (MDL_LZ21_Main.m_Joken.ReportType != PrintSortType.ItemReport)
            {
                stbSql.AppendLine(" HNB.HIN_BNR_CD,");
                stbSql.AppendLine(" HNB.HIN_BNR_NM,");
            }
            stbSql.AppendLine(" R31.KAISYA_CD");

            // SQL発行
            if (FK01.gcnnMain.RunSql(stbSql.ToString(), ref rowCount) != 0)
            {
                // Only a RunSql result of exactly 0 counts as success here, which is a stricter
                // check than the clears in RebuildWorkTables, which accept any non-negative
                // result.
                PO_ErrMsg = "商品損益ワーク残高データの更新に失敗しました。";
                goto ExitFunction;
            }


            // Success is recorded inside the try block, so an exception thrown by RunSql skips
            // this line and leaves -255.
            functionReturnValue = 0;
            //========================================================================================
        }
        catch (Exception ex)
        {
            Exception excep = ex;
            StackFrame frame = new StackTrace().GetFrame(0);
            PO_ErrMsg = excep.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        }

    ExitFunction:
        return functionReturnValue;
    }

    /// <summary>開始残高更新</summary>
    private static int FncMakeWk1_KaisiZan(ref string PO_ErrMsg)
    {
        // Fills the opening quantity and tax-exclusive opening amount of every WLZ21_SONEKI row
        // belonging to this terminal and company. It sums the matching R31_SOUKO_HIN rows for that
        // row's warehouse and item. It must run after the inventory insert, since it only updates
        // rows that already exist. Returns 0 only when RunSql returns exactly 0.
        StringBuilder stbSql = new StringBuilder();
        int functionReturnValue = -255;
        int rowCount = 0;

        try
        {
            // エラーメッセージ初期化
            PO_ErrMsg = "";

            // 開始繰越残高数量取得
            stbSql.Length = 0;
            // This is SQL Server's UPDATE ... FROM form: each work row W is paired with at most
            // one aggregated row R, because R is grouped by warehouse and item.
            stbSql.AppendLine(" UPDATE WLZ21_SONEKI SET ");
            // ISNULL turns an unmatched LEFT JOIN into 0. A work row with no opening entries is
            // therefore reset to 0 rather than keeping an older value.
            stbSql.AppendLine(" ST_KAZN_SUR =ISNULL(R.SUR,0), ");
            stbSql.AppendLine(" ST_KAZN_KIN_NUKI=ISNULL(R.ZEIOFF,0) ");

            stbSql.AppendLine(" FROM WLZ21_SONEKI AS W ");
            // LEFT JOIN rather than INNER JOIN, so every work row of this terminal is updated,
            // including rows with no opening entries.
            stbSql.AppendLine(" LEFT JOIN  ");
            stbSql.AppendLine(" ( ");
            stbSql.AppendLine(" SELECT ");
            stbSql.AppendLine(" R31.SOUKO_CD, ");           //倉庫コード
            stbSql.AppendLine(" R31.HIN_CD, ");             //品番コード
            stbSql.AppendLine(" SUM(R31.SUR) AS SUR, ");    //数量
            // For example, two qualifying rows for warehouse S1 and item H1 with SUR 10 and -3
            // give ST_KAZN_SUR = 7, and their ZEIOFF values are summed into ST_KAZN_KIN_NUKI in
            // the same way.
            stbSql.AppendLine(" SUM(R31.ZEIOFF) AS ZEIOFF ");   //金額
            stbSql.AppendLine(" FROM R31_SOUKO_HIN R31 ");
            stbSql.AppendLine(" WHERE  ");
            // Only rows with an empty DEN_BNR_CD and a DATA_NO of 0 are summed. Rows that carry a
            // document class or number are left out of the opening balance.
            stbSql.AppendLine(" R31.DEN_BNR_CD ='' AND R31.DATA_NO =0 AND  ");
            // The company is filtered inside the subquery, so the join below can match on
            // warehouse and item alone.
            stbSql.AppendLine(" R31.KAISYA_CD ='" + FK01.gstrKaiCd + "' ");
            stbSql.AppendLine(" GROUP BY  ");
            stbSql.AppendLine(" R31.SOUKO_CD, ");
            stbSql.AppendLine(" R31.HIN_CD ");
            stbSql.AppendLine(" ) AS R ");
            stbSql.AppendLine(" ON  ");
            // The join uses only warehouse and item. A work row split by item class for other
            // report types still gets the same opening figures for its warehouse and item.
            stbSql.AppendLine(" R.SOUKO_CD = W.SOUKO_CD AND  ");
            stbSql.AppendLine(" R.HIN_CD = W.HIN_CD ");
            stbSql.AppendLine(" WHERE  ");
            // Limits the update to this terminal's and company's rows, so other terminals' work
            // rows in the same table are untouched.
            stbSql.AppendLine(" W.TANID ='" + FK01.gstrTanmatu + "' AND W.KAISYA_CD ='" + FK01.gstrKaiCd + "' ");

            // SQL発行
            if (FK01.gcnnMain.RunSql(stbSql.ToString(), ref rowCount) != 0)
            {
                // This message replaces the empty one set at the start, and the caller stops the
                // chain on the -255 it returns.
                PO_ErrMsg = "開始残高の更新に失敗しました";
                goto ExitFunction;
            }

            functionReturnValue = 0;
            //========================================================================================
        }
        catch (Exception ex)
        {
            Exception excep = ex;
            StackFrame frame = new StackTrace().GetFrame(0);
            PO_ErrMsg = excep.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        }

    ExitFunction:
        return functionReturnValue;
    }

    /// <summary>SQL文字列リテラル用に引用符をエスケープ</summary>
    private static string EscapeSqlText(string value)
    {
        // Doubles every single quote so the value can sit inside a '...' SQL literal. For example,
        // O'Neil becomes O''Neil. A null input returns null.
        return value == null ? null : value.Replace("'", "''");
    }


}
