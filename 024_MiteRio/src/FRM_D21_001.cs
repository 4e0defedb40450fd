/*
 * Turns copied line items into rows of the document held in m_HtuNew, and rewrites that document's
 * rows and header when the copy target's settings differ from the source. Each method returns 0 on
 * success and -255 otherwise, and catches exceptions into PO_ErrMsg instead of throwing. The
 * row-building method and the denku-replacing method both choose denku codes from
 * m_Target.GENKAKE_FL and take the names from the m_DenkuHtu master. The copy conversion also
 * reads item, tax-class, currency and rate state from FK02 and from the screen controls cboTuka,
 * txtRate and txtNoukiYmd. PullOutTaxInfoFromBdList recomputes line tax over m_HtuNew.Bd, moves
 * tax rows into m_TaxLineOldData, and recalculates document tax when TAX_PROC_FL is DenUti.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D21_001 : FRM_COM01_001
    {

        #region 明細複写

        // 明細複写のコピーリストを、伝票明細（gtypHtuBd）のリストへ転記します。
        private int MakeHtuBdLst_From_MeisaiCopyLst(MDL_FK28_MEISAICOPY.genmFK28DenpyoType PI_ReturnDenpyoType, string PI_ReturnDenpyoTukaCd, ref List<MDL_FK28_MEISAICOPY.gtypFK28CopyBd> PI_CopyLst, ref List<CLS_D21_Htu.gtypHtuBd> PO_BdLst, ref string PO_ErrMsg)
        {
            // -255 is the failure value and becomes 0 only after every copy row has been
            // converted, so any early return or exception reports failure. Rows added before a
            // failing row remain in PO_BdLst.
            int functionReturnValue = -255;
            // Sir is reused for every copy row and is appended to PO_BdLst at the end of each
            // pass.
            CLS_D21_Htu.gtypHtuBd Sir = default;

            try
            {

                // 異常　 : 戻り値 = -255                PO_ErrMsg にエラーメッセージがセットされている
                // 正常　 : 戻り値 = 0

                PO_ErrMsg = "";
                // Clearing first means the output holds only the rows from this call; an empty
                // PI_CopyLst gives an empty list and a return of 0.
                PO_BdLst.Clear();
                int i;
                var loopTo = checked(PI_CopyLst.Count - 1);
                for (i = 0; i <= loopTo; i++)
                {
                    // Sir is re-initialized at the top of each pass so that one row's fields are
                    // not carried into the next, and DelChk is set false explicitly.
                    Sir.Initialize();
                    Sir.DelChk = false;
                    // The denku type and the target's GENKAKE_FL together pick the code: Main
                    // gives "020" when Cash and "010" otherwise, Nebiki gives "022"/"012", Keihi
                    // gives "023"/"013", KeihiMiharai gives "023"/"014", and Tekiyou and Memo
                    // always give "090" and "091". Any other type ends the call with -255 and a
                    // message naming the type.
                    switch (PI_CopyLst[i].DenkuType)
                    {
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.Main: // 通常伝区
                            switch (m_Target.GENKAKE_FL)
                            {
                                case FKDef.genmGenKakeFl.Cash:
                                    {
                                        Sir.DENKU_CD = "020";
                                        break;
                                    }

                                default:
                                    {
                                        Sir.DENKU_CD = "010";
                                        break;
                                    }
                            }

                            break;
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.Nebiki: // 値引伝区
                            switch (m_Target.GENKAKE_FL)
                            {
                                case FKDef.genmGenKakeFl.Cash:
                                    {
                                        Sir.DENKU_CD = "022";
                                        break;
                                    }

                                default:
                                    {
                                        Sir.DENKU_CD = "012";
                                        break;
                                    }
                            }

                            break;
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.Keihi: // 経費伝区
                            switch (m_Target.GENKAKE_FL)
                            {
                                case FKDef.genmGenKakeFl.Cash:
                                    {
                                        Sir.DENKU_CD = "023";
                                        break;
                                    }

                                default:
                                    {
                                        Sir.DENKU_CD = "013";
                                        break;
                                    }
                            }

                            break;
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.KeihiMiharai: // 経費未払い
                            switch (m_Target.GENKAKE_FL)
                            {
                                case FKDef.genmGenKakeFl.Cash:
                                    {
                                        Sir.DENKU_CD = "023";
                                        break;
                                    }

                                default:
                                    {
                                        Sir.DENKU_CD = "014";
                                        break;
                                    }
                            }

                            break;
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.Tekiyou: // 摘要伝区
                            Sir.DENKU_CD = "090";
                            break;
                        case MDL_FK28_MEISAICOPY.genmFK28DenkuType.Memo: // メモ伝区
                            Sir.DENKU_CD = "091";
                            break;
                        default:
                            {
                                PO_ErrMsg = "システムエラーです。" + "\r\n" + "コピー対象の明細に予期しない伝区が入力されています。" + "\r\n" + "（伝区タイプ＝" + PI_CopyLst[i].DenkuType + "）";
                                return functionReturnValue;
                            }
                    }

                    // The chosen code must exist in m_DenkuHtu. Its index supplies DENKU_RM here
                    // and, later, TANKA_FUGO for prices found by item lookup.
                    int nDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuHtu, Sir.DENKU_CD);
                    if (nDenkuIdx == -1)
                    {
                        PO_ErrMsg = "システムエラーです。" + "\r\n" + "伝区マスタに" + "伝区コード＝" + Sir.DENKU_CD + "のレコードがありません。";
                        return functionReturnValue;
                    }

                    Sir.DENKU_RM = m_DenkuHtu[nDenkuIdx].DENKU_RM;
                    Sir.NYUUKA_FL = FKDef.genmNyuukaFl.Mi;
                    Sir.HIN_NM1 = PI_CopyLst[i].HIN_NM1;
                    Sir.KIKAKU = PI_CopyLst[i].KIKAKU;
                    Sir.BIKOU = PI_CopyLst[i].BIKOU;
                    // Rows coded "090" or "091" get only name, spec, notes, denku and NYUUKA_FL.
                    // Item, tax, quantity and price fields are filled only for the other codes.
                    if (Operators.CompareString(Sir.DENKU_CD, "090", false) != 0 && Operators.CompareString(Sir.DENKU_CD, "091", false) != 0)
                    {
                        Sir.HIN_CD = PI_CopyLst[i].HIN_CD;
                        // The return value is not checked. The Hin_ fields, TANI_JUR and later
                        // KAKERITU_YOUHI are all read from FK02.gusrFK02_Hin after this search.
                        FK02.FK02_Search_Hin(Sir.HIN_CD, false, FK02.FK02Siyokbn.SiyoAll, "");   // 品マスタを検索する
                        Sir.Hin_TUKA_CD = FK02.gusrFK02_Hin.TUKA_CD;
                        Sir.Hin_JIGYOU_CD = FK02.gusrFK02_Hin.JIGYOU_CD;
                        Sir.Hin_SYOKEIHI_FL = FK02.gusrFK02_Hin.SYOKEIHI_FL;
                        Sir.Hin_KAZEI_SIRCD = FK02.gusrFK02_Hin.KAZEI_SIRCD;
                        Sir.Hin_TANI_JUR = FK02.gusrFK02_Hin.TANI_JUR;
                        Sir.Hin_HIRI_SUR = FK02.gusrFK02_Hin.HIRI_SUR;
                        Sir.Hin_ZAIKO_YOUHI = (FKDef.genmZaikoYouhi)FK02.gusrFK02_Hin.ZAIKO_YOUHI;
                        // nIdx stays -1 when the copy row's HIN_SYU_CD is blank, and HIN_SYU_RM
                        // and HIN_SYU_BNR are then not set. An unknown code is replaced by the
                        // item's HIN_SYU_CD_HTU and looked up once more; if that also misses, name
                        // and class are left unset.
                        int nIdx = -1;
                        Sir.HIN_SYU_CD = PI_CopyLst[i].HIN_SYU_CD;
                        if (Operators.CompareString(Sir.HIN_SYU_CD.Trim(), "", false) != 0)
                        {
                            nIdx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Sir.HIN_SYU_CD);
                            if (nIdx == -1)
                            {
                                Sir.HIN_SYU_CD = FK02.gusrFK02_Hin.HIN_SYU_CD_HTU;
                                nIdx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Sir.HIN_SYU_CD);
                            }
                        }

                        if (nIdx >= 0)
                        {
                            Sir.HIN_SYU_RM = m_Hinsyu[nIdx].HIN_SYU_RM;
                            Sir.HIN_SYU_BNR = m_Hinsyu[nIdx].HIN_SYU_BNR;
                        }

                        Sir.SOUKO_CD = PI_CopyLst[i].SOUKO_CD;
                        Sir.SOUKO_RM = PI_CopyLst[i].SOUKO_RM;
                        Sir.Sou_JIGYOU_CD = PI_CopyLst[i].Sou_JIGYOU_CD;
                        // When PI_ReturnDenpyoType is Htu or Sir, a target with TAX_PROC_FL Nasi
                        // forces "Q9", "Q9" becomes "Q2", and any other code is kept. For other
                        // types, Nasi still forces "Q9", "A9" becomes "Q2", "A3" becomes "Q3", and
                        // every other code becomes "Q2".
                        if (PI_ReturnDenpyoType == MDL_FK28_MEISAICOPY.genmFK28DenpyoType.Htu || PI_ReturnDenpyoType == MDL_FK28_MEISAICOPY.genmFK28DenpyoType.Sir)
                        {
                            if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.Nasi)
                            {
                                // 消費税処理なし　→　コピー行の課税区分によらず、Q9で登録する
                                Sir.KAZEI_CD = "Q9";
                            }
                            else if (Operators.CompareString(PI_CopyLst[i].KAZEI_CD, "Q9", false) == 0) // Q9はQ2に変換
                            {
                                Sir.KAZEI_CD = "Q2";
                            }
                            else
                            {
                                Sir.KAZEI_CD = PI_CopyLst[i].KAZEI_CD;
                            }
                        }
                        else if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.Nasi)
                        {
                            // 消費税処理なし　→　コピー行の課税区分によらず、Q9で登録する
                            Sir.KAZEI_CD = "Q9";
                        }
                        else if (Operators.CompareString(PI_CopyLst[i].KAZEI_CD, "A9", false) == 0)
                        {
                            Sir.KAZEI_CD = "Q2";
                        }
                        else if (Operators.CompareString(PI_CopyLst[i].KAZEI_CD, "A3", false) == 0) // A3　→　Q3
                        {
                            Sir.KAZEI_CD = "Q3";
                        }
                        else
                        {
                            Sir.KAZEI_CD = "Q2";
                        }

                        // The index into m_KazeiSir gives KAZEI_RM. The tax rate comes from
                        // m_KazeiAll for the same code at the date m_KjnDate.TaxKjnYmd.
                        nIdx = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, Sir.KAZEI_CD);
                        Sir.KAZEI_RM = m_KazeiSir[nIdx].KAZEI_RM;
                        Sir.ZEIRIT = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, Sir.KAZEI_CD, m_KjnDate.TaxKjnYmd);
                        Sir.IRI_SUR = PI_CopyLst[i].IRI_SUR;
                        Sir.CASE_SUR = PI_CopyLst[i].CASE_SUR;
                        // TANI_JUR comes from the item master, while the quantities and the unit
                        // name come from the copy row.
                        Sir.TANI_JUR = FK02.gusrFK02_Hin.TANI_JUR;
                        Sir.SUR = PI_CopyLst[i].SUR;
                        Sir.TANI_NM = PI_CopyLst[i].TANI_NM;
                        Sir.JUR = PI_CopyLst[i].JUR;
                        // Only Main rows receive the delivery date typed on the screen; other rows
                        // are not given one here.
                        if (PI_CopyLst[i].DenkuType == MDL_FK28_MEISAICOPY.genmFK28DenkuType.Main)
                        {
                            // 画面の納期を転記
                            Sir.NOUKI_YMD = txtNoukiYmd.Text.Trim();
                        }

                        // Prices are set in one of three ways: from the copy row's own prices when
                        // PI_ReturnDenpyoType is Htu or Sir; otherwise from its cost price
                        // GENTANKA when that is non-zero; otherwise, for Main rows only, by a
                        // price lookup on the item. Rows that match none of these keep the prices
                        // left by the initialization.
                        if (PI_ReturnDenpyoType == MDL_FK28_MEISAICOPY.genmFK28DenpyoType.Htu | PI_ReturnDenpyoType == MDL_FK28_MEISAICOPY.genmFK28DenpyoType.Sir)
                        {
                            // The selected index of cboTuka is compared with m_nTukaIdx_Jpy to
                            // detect the base currency. The same index selects the m_TukaLst entry
                            // that supplies the digit counts used below.
                            if (cboTuka.SelectedIndex == m_nTukaIdx_Jpy)
                            {
                                // 複写先の通貨が、基準通貨の場合
                                Sir.TANKA = PI_CopyLst[i].TANKA;
                                Sir.KIN = PI_CopyLst[i].KIN;
                                Sir.GAI_TANKA = Sir.TANKA;
                                Sir.GAI_KIN = Sir.KIN;
                            }
                            else if (Operators.CompareString(m_TukaLst[cboTuka.SelectedIndex].TUKA_CD.Trim(), PI_ReturnDenpyoTukaCd.Trim(), false) == 0)
                            {
                                // 複写元と複写先の通貨が同じ
                                Sir.GAI_TANKA = PI_CopyLst[i].GAI_TANKA;
                                Sir.GAI_KIN = PI_CopyLst[i].GAI_KIN;
                                if (txtRate.Value == 0m)
                                {
                                    Sir.TANKA = 0m;
                                    Sir.KIN = 0m;
                                }
                                else
                                {
                                    Sir.TANKA = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Multiply(Sir.GAI_TANKA, txtRate.Value.Value), FK01.gKetaTANKA_SYOSU_DISP, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                    Sir.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Multiply(Sir.GAI_KIN, txtRate.Value.Value), 0, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                }
                            }
                            else
                            {
                                // 複写元と複写先の通貨が異なる　→　単価をレートで換算して「外貨単価」を求める。
                                Sir.TANKA = PI_CopyLst[i].TANKA;
                                if (txtRate.Value == 0m)
                                {
                                    Sir.GAI_TANKA = 0m;
                                }
                                else
                                {
                                    Sir.GAI_TANKA = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Divide(Sir.TANKA, txtRate.Value.Value), m_TukaLst[cboTuka.SelectedIndex].TANKA_KETA, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                }
                                AutoCalc_GaiKin(Sir.SUR, Sir.GAI_TANKA, m_Sirsk.KNG_HSU_FL, m_TukaLst[cboTuka.SelectedIndex].KIN_KETA, ref Sir.GAI_KIN);
                                if (txtRate.Value == 0m)
                                {
                                    Sir.KIN = 0m;
                                }
                                else
                                {
                                    Sir.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Multiply(Sir.GAI_KIN, txtRate.Value.Value), 0, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                }
                            }
                        }
                        else if (PI_CopyLst[i].GENTANKA != 0m)
                        {
                            // 原価単価から転記
                            Sir.TANKA = PI_CopyLst[i].GENTANKA;
                            Sir.KIN = PI_CopyLst[i].GENKA;
                            if (cboTuka.SelectedIndex == m_nTukaIdx_Jpy)
                            {
                                Sir.GAI_TANKA = Sir.TANKA;
                                Sir.GAI_KIN = Sir.KIN;
                            }
                            else
                            {
                                if (txtRate.Value == 0m)
                                {
                                    Sir.GAI_TANKA = 0m;
                                    Sir.GAI_KIN = 0m;
                                }
                                else
                                {
                                    Sir.GAI_TANKA = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Divide(Sir.TANKA, txtRate.Value.Value), m_TukaLst[cboTuka.SelectedIndex].TANKA_KETA, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                    Sir.GAI_KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Divide(Sir.KIN, txtRate.Value.Value), m_TukaLst[cboTuka.SelectedIndex].KIN_KETA, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                }
                            }
                        }
                        else if (PI_CopyLst[i].DenkuType == MDL_FK28_MEISAICOPY.genmFK28DenkuType.Main)
                        {
                            decimal dRentaka = 0m;  // 単価

                            // 品コードから単価算出
                            if (cboTuka.SelectedIndex == m_nTukaIdx_Jpy)
                            {
                                // The looked-up price is rounded to the display digits for the
                                // base currency and to TANKA_KETA for a foreign one. The item
                                // master's KAKERITU_YOUHI is passed to the lookup.
                                FK08.GetSirTnk(m_FK08SirTnkArg, FK01.gKetaTANKA_SYOSU_DISP, Sir.HIN_CD, FKDef.genmTankaFl.parSur, ref dRentaka, (FKDef.genmKakerituYouhi)FK02.gusrFK02_Hin.KAKERITU_YOUHI);
                            }
                            else
                            {
                                FK08.GetSirTnk(m_FK08SirTnkArg, m_TukaLst[cboTuka.SelectedIndex].TANKA_KETA, Sir.HIN_CD, FKDef.genmTankaFl.parSur, ref dRentaka, (FKDef.genmKakerituYouhi)FK02.gusrFK02_Hin.KAKERITU_YOUHI);
                            }

                            // The lookup's own sign is dropped and replaced by the denku master's
                            // TANKA_FUGO. A result of -120 with a sign of 1 becomes 120, and 120
                            // with a sign of -1 becomes -120.
                            dRentaka = decimal.Multiply(Math.Abs(dRentaka), new decimal(m_DenkuHtu[nDenkuIdx].TANKA_FUGO));   // 伝区-単価符号
                            if (cboTuka.SelectedIndex == m_nTukaIdx_Jpy)
                            {
                                // 複写先の通貨が、基準通貨の場合
                                Sir.TANKA = dRentaka;
                                // In the base currency, KIN is computed from SUR and TANKA, and
                                // both values are mirrored into the foreign fields.
                                AutoCalc_Kin(Sir.SUR, Sir.TANKA, m_Sirsk.KNG_HSU_FL, ref Sir.KIN);
                                Sir.GAI_TANKA = Sir.TANKA;
                                Sir.GAI_KIN = Sir.KIN;
                            }
                            else
                            {
                                // 取得した単価を「外貨単価」とし、レートで「単価」を求める。
                                Sir.GAI_TANKA = dRentaka;
                                AutoCalc_GaiKin(Sir.SUR, Sir.GAI_TANKA, m_Sirsk.KNG_HSU_FL, m_TukaLst[cboTuka.SelectedIndex].KIN_KETA, ref Sir.GAI_KIN);
                                if (txtRate.Value == 0m)
                                {
                                    Sir.TANKA = 0m;
                                    Sir.KIN = 0m;
                                }
                                else
                                {
                                    Sir.TANKA = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Multiply(Sir.GAI_TANKA, txtRate.Value.Value), FK01.gKetaTANKA_SYOSU_DISP, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                    Sir.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(decimal.Multiply(Sir.GAI_KIN, txtRate.Value.Value), 0, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, false));
                                }
                            }
                        }

                        // IKKATUZEI is zeroed. ZEIOFF and ZEI are then computed from the final
                        // KIN, the tax rate and the target's TAX_PROC_FL, using the supplier's
                        // TAX_HSU_FL rounding. This runs only for rows not coded "090" or "091".
                        Sir.IKKATUZEI = 0m;
                        AutoCalc_LineZei(Sir.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, Sir.ZEIRIT, ref Sir.ZEIOFF, ref Sir.ZEI);
                    }

                    // Every converted row, including "090" and "091" rows, is appended in the
                    // order of PI_CopyLst.
                    PO_BdLst.Add(Sir);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // The message joins the exception text with the declaring type and name of stack
                // frame 0, which is this method; the return value stays -255.
                ProjectData.SetProjectError(ex);
                var st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        // 明細ごとに消費税を再計算し、税額行は退避して明細から取り除きます。
        private int PullOutTaxInfoFromBdList(ref string PO_ErrMsg)
        {
            // Returns 0 once all rows are processed, and -255 with a message when an exception is
            // caught.
            int functionReturnValue = -255;
            CLS_D21_Htu.gtypHtuBd Bd = default;
            // aList collects the HMEI_SEQ of each tax row during the first pass, so that removal
            // happens after that loop instead of while the list is being indexed.
            var aList = new List<int>();

            try
            {
                // 異常　 : 戻り値 = -255                PO_ErrMsg にエラーメッセージがセットされている
                // 正常　 : 戻り値 = 0

                PO_ErrMsg = "";

                for (int i = 0, loopTo = checked(m_HtuNew.Bd.Count - 1); i <= loopTo; i++)
                {
                    Bd = m_HtuNew.Bd[i];
                    // Rows whose LINE_NO reaches FK01.gunyTAX_LAST_LINE_NO are treated as tax rows
                    // and left out of the rate totals. Every other row has its line tax recomputed
                    // from KIN and is added to the per-rate totals through AddToTotalByZeirit.
                    if (Bd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        // 税額行
                        aList.Add(Bd.HMEI_SEQ);
                    }
                    else
                    {
                        AutoCalc_LineZei(Bd.KIN, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, Bd.ZEIRIT, ref Bd.ZEIOFF, ref Bd.ZEI);
                        AddToTotalByZeirit(Bd.KAZEI_CD, Bd.KAZEI_RM, Bd.ZEIRIT, Bd.KIN, Bd.ZEIOFF, Bd.ZEI);
                    }

                    // Writing Bd back at index i keeps the recomputed ZEIOFF and ZEI in
                    // m_HtuNew.Bd.
                    m_HtuNew.Bd[i] = Bd;
                }

                // 税額行を退避して、明細から取り除く
                if (aList.Count > 0)
                {
                    // For each collected sequence number, the rows are scanned from the end and
                    // the first match is moved to m_TaxLineOldData and removed. The break limits
                    // each entry of aList to one removal.
                    for (int i = 0, loopTo1 = checked(aList.Count - 1); i <= loopTo1; i++)
                    {
                        for (int j = checked(m_HtuNew.Bd.Count - 1); j >= 0; j -= 1)
                        {
                            var TaxOldData = default(CLS_D21_Htu.gtypHtuBd);
                            TaxOldData = m_HtuNew.Bd[j];
                            if (TaxOldData.HMEI_SEQ == aList[i])
                            {
                                m_TaxLineOldData.Add(TaxOldData);
                                m_HtuNew.Bd.RemoveAt(j);
                                break;
                            }
                        }
                    }
                }

                // Document-level tax is recalculated only for DenUti, and only after the line
                // totals have been accumulated and the tax rows removed.
                if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                {
                    CalcDenpyoZei(false);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        // 仕入先の変更に伴い、「ヘッダ」項目を上書き
        private int ReplaceHdFields_ForSirskChanging(ref string PO_ErrMsg)
        {
            // Fields are written through a ref local to m_HtuNew, so they change the stored header
            // directly. If the staff lookup fails, the supplier fields already written stay
            // changed and -255 is returned.
            int functionReturnValue = -255;

            try
            {
                // 異常　 : 戻り値 = -255                PO_ErrMsg にエラーメッセージがセットされている
                // 正常　 : 戻り値 = 0

                // ヘッダをreplace
                ref CLS_D21_Htu.gtypHtuHd argSir = ref m_HtuNew;
                argSir.SIRSK_CD = m_Sirsk.CD.Trim();
                argSir.SIRSK_NM1 = m_Sirsk.NM1.Trim();
                argSir.SIRSK_NM2 = m_Sirsk.NM2.Trim();
                argSir.SIRSK_RM = m_Sirsk.RM.Trim();
                argSir.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                argSir.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                argSir.CNTER_Sir = m_Sirsk.CNTER;
                // The staff code comes from the copy settings' New_TAN_CD, not from the supplier.
                argSir.TAN_CD = MDL_D06_001.g_CopySetting.New_TAN_CD;
                int nIdx = FK02.FK02_Search_Tanto(argSir.TAN_CD, false, FK02.FK02Siyokbn.SiyoAll);
                if (nIdx < 0)
                    return functionReturnValue;

                // 担当者マスタから、担当者名称と部門コードを取得する
                m_Tanto = FK02.gusrFK02_Tanto;
                argSir.TAN_RM = m_Tanto.TAN_RM;
                argSir.BUKA_CD = m_Tanto.BUKA_CD;
                argSir.JIGYOU_CD = m_Tanto.JIGYOU_CD;
                argSir.JIGYOU_RM = m_Tanto.JIGYOU_RM;
                argSir.GOTANTOU = m_Sirsk.GOTANTOU;
                argSir.TIKU_CD = Strings.Trim(m_Sirsk.TIKU_CD);
                argSir.TIKU_NM = Strings.Trim(m_Sirsk.TIKU_NM);
                // The currency follows the new supplier, while MEMO, FILE_PATH and PROJ_CD are
                // cleared.
                argSir.TUKA_CD = m_Sirsk.TUKA_CD;
                argSir.MEMO = "";
                argSir.FILE_PATH = "";
                argSir.PROJ_CD = "";

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        private int ReplaceDenku_ForGenkakeFlChanging(ref string PO_ErrMsg)
        {
            // Rewrites each row's denku code in m_HtuNew.Bd to match the target's GENKAKE_FL,
            // keeping the group the code belongs to. "010", "020" and "030" become "020" when Cash
            // and "010" otherwise, and the "012" and "013" groups follow the same pattern. "965",
            // "975" and "985" become "975" or "965". Codes "014", "090" and "091" are left
            // unchanged, and any other code stops the call with -255.
            int functionReturnValue = -255;
            CLS_D21_Htu.gtypHtuBd Sir = default;

            try
            {
                // 異常　 : 戻り値 = -255                PO_ErrMsg にエラーメッセージがセットされている
                // 正常　 : 戻り値 = 0

                int i;
                var loopTo = checked(m_HtuNew.Bd.Count - 1);
                for (i = 0; i <= loopTo; i++)
                {
                    Sir = m_HtuNew.Bd[i];
                    bool blnSkip = false; // 伝区マスタの参照が不要な場合True

                    // For example, "030" with a non-Cash target becomes "010" and is then looked
                    // up in m_DenkuHtu for its DENKU_RM.
                    switch (Sir.DENKU_CD)
                    {
                        case "010":
                        case "020":
                        case "030":
                            {
                                switch (m_Target.GENKAKE_FL)
                                {
                                    case FKDef.genmGenKakeFl.Cash:
                                        {
                                            Sir.DENKU_CD = "020";
                                            break;
                                        }

                                    default:
                                        {
                                            Sir.DENKU_CD = "010";
                                            break;
                                        }
                                }

                                break;
                            }

                        case "012":
                        case "022":
                        case "032":
                            {
                                switch (m_Target.GENKAKE_FL)
                                {
                                    case FKDef.genmGenKakeFl.Cash:
                                        {
                                            Sir.DENKU_CD = "022";
                                            break;
                                        }

                                    default:
                                        {
                                            Sir.DENKU_CD = "012";
                                            break;
                                        }
                                }

                                break;
                            }

                        case "013":
                        case "023":
                        case "033":
                            {
                                switch (m_Target.GENKAKE_FL)
                                {
                                    case FKDef.genmGenKakeFl.Cash:
                                        {
                                            Sir.DENKU_CD = "023";
                                            break;
                                        }

                                    default:
                                        {
                                            Sir.DENKU_CD = "013";
                                            break;
                                        }
                                }

                                break;
                            }

                        // 伝区を変更しない
                        case "014":
                        case "090":
                        case "091":
                            {
                                break;
                            }

                        case "965":
                        case "975":
                        case "985":
                            {
                                switch (m_Target.GENKAKE_FL)
                                {
                                    case FKDef.genmGenKakeFl.Cash:
                                        {
                                            Sir.DENKU_CD = "975";
                                            break;
                                        }

                                    default:
                                        {
                                            Sir.DENKU_CD = "965";
                                            break;
                                        }
                                }

                                // The "965" group skips the m_DenkuHtu lookup and gets an empty
                                // DENKU_RM.
                                blnSkip = true;
                                break;
                            }

                        default:
                            {
                                PO_ErrMsg = "システムエラーです。" + "\r\n" + "複写元の伝票の明細に予期しない伝区" + "「" + Sir.DENKU_CD + "」" + "が設定されています。";
                                return functionReturnValue;
                            }
                    }
                    // The unchanged codes "014", "090" and "091" are still looked up, so their
                    // DENKU_RM is refreshed too. A missing master record fails the call, and rows
                    // before it have already been rewritten.
                    if (!blnSkip)
                    {
                        int nIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuHtu, Sir.DENKU_CD);
                        if (nIdx == -1)
                        {
                            PO_ErrMsg = "システムエラーです。" + "\r\n" + "伝区マスタに" + "伝区コード＝" + Sir.DENKU_CD + "のレコードがありません。";
                            return functionReturnValue;
                        }

                        Sir.DENKU_RM = m_DenkuHtu[nIdx].DENKU_RM;
                    }
                    else
                    {
                        Sir.DENKU_RM = "";
                    }

                    // Each updated row replaces the one at index i, so rows processed before a
                    // failure keep their new codes.
                    m_HtuNew.Bd[i] = Sir;
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        #endregion
    }
}
