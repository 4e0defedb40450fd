/*
 * Part of a stock-movement slip form (receipts, issues and transfers between warehouses) that
 * shows context help and moves the screen between its key-entry and data-entry modes. SubModeAdd_1
 * and SubModeEdit_1 prepare the key panel (slip number, processing kind, warehouses) and call
 * SubChangeMode. SubModeAdd_2 and SubModeEdit_2 then check those keys, fill the header, load the
 * 伝区 list filtered by processing kind, relabel grid columns, load the grid from m_NskNew.Bd,
 * refresh totals and switch mode. cboSyoriKbn.SelectedIndex chooses most behaviour, and
 * m_nInitSyoriKbnIdx carries the last kind used for adding into the next SubModeAdd_1. Each mode
 * method collects errors into a string, and its finally block shows that string as a warning and
 * always moves focus.
 */
using Microsoft.VisualBasic.CompilerServices;
using MiteRio.My;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D41_001 : FRM_COM01_001
    {

        /// <summary>
        /// Writes one line of help into lblSetumei for the control or grid cell that has focus.
        /// Header fields and function-key buttons are matched by Name. Any other name, including
        /// null (turned into ""), falls to the default branch, which resolves PI_Row/PI_Col to a
        /// grid field number. The label is cleared first, so a target without a case, or a
        /// conditional case whose test fails, leaves the label empty.
        /// </summary>
        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            // Both start at 0 and are filled through ref by GetSpdFldIdx; only intFld is used to
            // choose the grid help text.
            int intFld = default, intIdx = default;
            lblSetumei.Text = "";
            // Control names are not constants, so each case compares the string in a when guard.
            // Cases are tested in order and the first match wins.
            switch (PI_CtrlName ?? "")
            {
                case var @case when @case == txtDenNo.Name:
                    {
                        lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します";
                        break;
                    }

                case var case1 when case1 == cboSyoriKbn.Name:
                    {
                        lblSetumei.Text = "【処理区分】新規伝票登録時のみ必須項目です。伝票登録後の変更はできません";
                        break;
                    }

                case var case2 when case2 == txtNyuSoukoCd.Name:
                    {
                        lblSetumei.Text = "【入庫倉庫】入庫処理/倉庫間移動時の入庫する倉庫を入力します。必須項目です。伝票登録後の変更はできません";
                        break;
                    }

                case var case3 when case3 == txtSyuSoukoCd.Name:
                    {
                        lblSetumei.Text = "【出庫倉庫】出庫処理/倉庫間移動時の出庫する倉庫を入力します。必須項目です。伝票登録後の変更はできません";
                        break;
                    }

                case var case4 when case4 == txtDenYmd.Name:
                    {
                        lblSetumei.Text = "【入出庫日】必須項目です";
                        break;
                    }

                case var case5 when case5 == txtTanCd.Name:
                    {
                        lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です";
                        break;
                    }

                case var case6 when case6 == txtTekiCd.Name:
                    {
                        lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます";
                        break;
                    }

                case var case7 when case7 == txtTekiNm1.Name:
                    {
                        lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var case8 when case8 == txtTekiNm2.Name:
                    {
                        lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var case9 when case9 == btnF5.Name:
                    {
                        lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
                        break;
                    }

                case var case10 when case10 == btnF6.Name:
                    {
                        lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
                        break;
                    }

                case var case11 when case11 == btnF7.Name:
                    {
                        lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
                        break;
                    }

                case var case12 when case12 == btnF8.Name:
                    {
                        lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
                        break;
                    }

                case var case13 when case13 == btnF9.Name:
                    {
                        lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
                        break;
                    }

                case var case14 when case14 == btnF10.Name:
                    {
                        lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います";
                        break;
                    }

                // btnF11 gets its own empty case so that it does not fall into the grid lookup
                // below; its help stays blank.
                case var case15 when case15 == btnF11.Name:
                    {
                        break;
                    }

                case var case16 when case16 == btnF12.Name:
                    {
                        lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                        break;
                    }

                default:
                    {
                        // Turns the grid row and column into the logical field number used by
                        // m_SpdInfo.Fld. The mode methods below use the same numbering: 9 is
                        // quantity, 5 is the per-row warehouse, and 15/16 are the order No
                        // columns. Field numbers with no case here, such as 6 or 16, leave the
                        // label empty.
                        SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref intFld, ref intIdx);
                        switch (intFld)
                        {
                            case 0:
                                {
                                    lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                                    break;
                                }

                            case 1:
                                {
                                    lblSetumei.Text = "【伝区】リストから選択して下さい";
                                    break;
                                }

                            case 2:
                                {
                                    lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります";
                                    break;
                                }

                            case 3:
                                {
                                    lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます";
                                    break;
                                }

                            case 4:
                                {
                                    lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます";
                                    break;
                                }

                            // The quantity-per-case and case-count help appears only when
                            // FK01.gunyUSE_IRISU_CASE is Ari; otherwise fields 7 and 8 show
                            // nothing.
                            case 7:
                                {
                                    if (FK01.gunyUSE_IRISU_CASE == FKDef.genmKyokaKbn.Ari)
                                    {
                                        lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます";
                                    }

                                    break;
                                }

                            case 8:
                                {
                                    if (FK01.gunyUSE_IRISU_CASE == FKDef.genmKyokaKbn.Ari)
                                    {
                                        lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます";
                                    }

                                    break;
                                }

                            case 10:
                                {
                                    lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます";
                                    break;
                                }

                            case 9:
                                {
                                    lblSetumei.Text = "【数量】入力すると金額が自動的に再計算されます";
                                    break;
                                }

                            case 11:
                                {
                                    lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
                                    break;
                                }

                            case 12:
                                {
                                    lblSetumei.Text = "【単価】商品コード入力時に商品の原価計算法に応じて自動設定されます";
                                    break;
                                }

                            case 13:
                                {
                                    lblSetumei.Text = "【金額】自動的に計算されますので基本的には入力不要です";
                                    break;
                                }

                            case 14:
                                {
                                    lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
                                    break;
                                }

                            case 15:
                                {
                                    // The order-number help appears only for processing index 2,
                                    // the kind whose quantity header the mode methods set to 出庫数量.
                                    // At any other index the label stays blank, including index 4,
                                    // where the column header is still shown.
                                    if (cboSyoriKbn.SelectedIndex == 2)
                                    {
                                        lblSetumei.Text = "【(明細)受注No＆受注行No】出庫時のみ入力可能です。入力することで受注No別原価表の集計にこの出庫データが加味されます。F4(space)=受注明細検索画面";
                                    }

                                    break;
                                }

                            case 17:
                                {
                                    lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
                                    break;
                                }

                            case 5:
                                {
                                    lblSetumei.Text = "【倉庫】在庫を増減する倉庫を指定します。F4、Space=倉庫参照";
                                    break;
                                }
                        }

                        break;
                    }
            }
        }

        /// <summary>
        /// Prepares the key area for a new slip. It fetches slip numbering, decides where focus
        /// goes, hides two processing kinds, restores the last kind used for adding, clears both
        /// warehouses, then switches to Add_1.
        /// </summary>
        private void SubModeAdd_1()
        {
            string strMsg = "";
            string strDenNo = "";
            Control ctlFocus = null;
            try
            {
                // Numbering kind "7" with the default slip date fills m_Saiban through ref. A
                // non-zero result ends the method, but the finally block still shows the form and
                // any message the call put into strMsg.
                if (FK01.FK01_GetSaiban(false, "7", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    return;
                }

                // With manual numbering (Nyuryoku) the slip number is left blank and focus goes to
                // txtDenNo for typing. Otherwise the number comes from m_Saiban.DEN_NO and focus
                // goes straight to the processing kind.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    strDenNo = "";
                    ctlFocus = txtDenNo;
                }
                else
                {
                    strDenNo = Conversions.ToString(m_Saiban.DEN_NO);
                    ctlFocus = cboSyoriKbn;
                }

                var withBlock = cboSyoriKbn;
                // Items 0 and 5 are hidden while adding. SubModeEdit_1 makes them visible again,
                // so they can be picked only when opening an existing slip.
                withBlock.Items[0].Visible = false;
                withBlock.Items[5].Visible = false;
                m_Target.Initialize();
                {
                    var withBlock1 = txtDenNo;
                    withBlock1.Text = strDenNo;
                    // Modified is cleared after the programmatic assignment, so the field starts
                    // out as not user-edited.
                    withBlock1.Modified = false;
                }

                // m_nInitSyoriKbnIdx is saved at the end of a successful SubModeAdd_2, so a new
                // slip starts with the kind of the previous one. The selected item's Tag is the
                // same code that SubModeAdd_2 later uses to filter the 伝区 list.
                cboSyoriKbn.SelectedIndex = m_nInitSyoriKbnIdx;
                ChangeSoukoVisible(Conversions.ToString(cboSyoriKbn.SelectedItem.Tag));
                {
                    var withBlock2 = txtNyuSoukoCd;
                    withBlock2.Text = "";
                    withBlock2.Modified = false;
                }

                // The warehouse records and their name labels are reset together with the code
                // boxes, so no earlier lookup result remains behind the blank codes.
                m_NyuSouko.Initialize();
                lblNyuSoukoRm.Text = "";
                {
                    var withBlock3 = txtSyuSoukoCd;
                    withBlock3.Text = "";
                    withBlock3.Modified = false;
                }

                m_SyuSouko.Initialize();
                lblSyuSoukoRm.Text = "";
                SubChangeMode(MyMode.Add_1);
            }
            catch (Exception ex)
            {
                // The StackFrame is created inside this method, so frame 0 names this form type
                // and this method. The exception becomes text in strMsg for the finally block
                // rather than propagating.
                var st = new StackTrace(new StackFrame(true));
                strMsg = ex.Message + "\r\n\r\n" + st.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + st.GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // This block runs on every exit, including the early return. It shows the form and
                // focuses ctlFocus if that control is enabled, otherwise the next control after
                // pnlKey. Focus errors are swallowed so the warning below is still shown.
                try
                {
                    Show();
                    if (ctlFocus != null && ctlFocus.Enabled)
                    {
                        ctlFocus.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlKey);
                    }

                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                // A warning box, titled with C_GAMEN_NAME, appears only when some step left text
                // in strMsg.
                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Enters key entry for editing or deleting, depending on PI_Mode. Key fields are reset
        /// only when coming from a mode other than Edit_1 or Delete_1. For example, switching from
        /// Edit_1 to Delete_1 keeps the slip number already typed. Focus always goes to txtDenNo.
        /// </summary>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            string strMsg = "";
            Control ctlFocus = null;
            try
            {
                if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1)
                {
                    var withBlock = cboSyoriKbn;
                    // Shows the two items that SubModeAdd_1 hid, then resets the selection to
                    // index 0 before the warehouses are cleared.
                    withBlock.Items[0].Visible = true;
                    withBlock.Items[5].Visible = true;
                    m_Target.Initialize();
                    {
                        var withBlock1 = txtDenNo;
                        withBlock1.Text = "";
                        withBlock1.Modified = false;
                    }

                    cboSyoriKbn.SelectedIndex = 0;
                    {
                        var withBlock2 = txtNyuSoukoCd;
                        withBlock2.Text = "";
                        withBlock2.Modified = false;
                    }

                    m_NyuSouko.Initialize();
                    lblNyuSoukoRm.Text = "";
                    {
                        var withBlock3 = txtSyuSoukoCd;
                        withBlock3.Text = "";
                        withBlock3.Modified = false;
                    }

                    m_SyuSouko.Initialize();
                    lblSyuSoukoRm.Text = "";
                }

                ctlFocus = txtDenNo;
                SubChangeMode(PI_Mode);
            }
            catch (Exception ex)
            {
                var st = new StackTrace(new StackFrame(true));
                strMsg = ex.Message + "\r\n\r\n" + st.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + st.GetFrame(0).GetMethod().Name;
            }
            finally
            {
                try
                {
                    Show();
                    if (ctlFocus != null && ctlFocus.Enabled)
                    {
                        ctlFocus.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlKey);
                    }

                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Moves from key entry to detail entry for a new slip. The form is disabled while the
        /// header defaults, the 伝区 list, the grid headers and the grid rows are rebuilt. It is
        /// re-enabled in finally, before focus is set.
        /// </summary>
        private void SubModeAdd_2()
        {
            string strMsg = "";
            Control ctlFocus = null;
            try
            {
                Enabled = false;
                HensuuClear_On_DataInput();
                m_NskOld.Initialize();
                // ErrCheck_Add_1 may fill ctlFocus and strMsg. On a non-zero result the finally
                // block focuses that control and shows the message.
                if (ErrCheck_Add_1(ref ctlFocus, ref strMsg) != 0)
                {
                    return;
                }

                {
                    var withBlock = txtDenYmd;
                    // Uses the same default date as the numbering call in SubModeAdd_1. ReadOnly
                    // is cleared because SubModeEdit_2 makes the date read-only for kind 5.
                    withBlock.Text = m_KjnDate.DefaultDenYmd;
                    withBlock.Modified = false;
                    withBlock.ReadOnly = false;
                }

                {
                    var withBlock1 = txtTanCd;
                    withBlock1.Text = FK01.gstrInpMan;
                    withBlock1.Modified = false;
                }

                // A negative lookup result ends the method without a message of its own. On
                // success the found record is read from the shared FK02.gusrFK02_Tanto, so it is
                // copied right away.
                if (FK02.FK02_Search_Tanto(txtTanCd.Text, false, FK02.FK02Siyokbn.SiyoAll, "", "") < 0)
                {
                    return;
                }

                m_Tanto = FK02.gusrFK02_Tanto;
                {
                    var withBlock2 = m_Tanto;
                    lblTanRm.Text = withBlock2.TAN_RM.Trim();
                    lblJigyouRm.Text = withBlock2.JIGYOU_RM;
                    // Keeps the business-unit code of the person in charge in m_PreVal.
                    m_PreVal.JigyouCd = withBlock2.JIGYOU_CD;
                }

                {
                    var withBlock3 = txtTekiCd;
                    withBlock3.Text = "";
                    withBlock3.Modified = false;
                }

                txtTekiNm1.Text = "";
                txtTekiNm2.Text = "";
                // The editor combo goes through a local passed by ref and is written back
                // afterwards, so cboEditor_Denku holds whatever instance FK07_SetDenkuLst leaves
                // in it.
                Ctl_GcColorCombo cboDenku;
                // Index 4 limits the list to 711, 712 and 790, with 711 as the default. Every
                // other kind uses its own Tag plus 790. For example, a Tag of "711" would give the
                // filter (C06.DENKU_CD IN ('711', '790')).
                if (cboSyoriKbn.SelectedIndex == 4)
                {
                    cboDenku = cboEditor_Denku;
                    int intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboDenku, ref strMsg, 1, "(C06.DENKU_CD IN ('711','712', '790'))");
                    cboEditor_Denku = cboDenku;
                    if (intRet < 0)
                    {
                        return;
                    }

                    // Stores the position of the default code within m_Denku.
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                }
                else
                {
                    cboDenku = cboEditor_Denku;
                    int intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboDenku, ref strMsg, 1, "(C06.DENKU_CD IN ('" + Conversions.ToString(cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                    cboEditor_Denku = cboDenku;
                    if (intRet < 0)
                    {
                        return;
                    }

                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(cboSyoriKbn.SelectedItem.Tag));
                }

                // 数量項目名を入出庫区分により切り替え
                {
                    // Header of quantity field 9 by index: 1 gives 入庫数量, 2 gives 出庫数量, 3 gives
                    // 入出庫数量, 5 gives 差異(出庫)数量, and 0 or 4 gives 数量. The cell is addressed by the
                    // field's Dan (header row) and Retu (column).
                    var withBlock4 = m_SpdInfo.Fld[9];
                    switch (cboSyoriKbn.SelectedIndex)
                    {
                        case 3:
                            {
                                spd1_Main.ColumnHeader.Cells[withBlock4.Dan, withBlock4.Retu].Value = "入出庫数量";
                                break;
                            }

                        case 1:
                            {
                                spd1_Main.ColumnHeader.Cells[withBlock4.Dan, withBlock4.Retu].Value = "入庫数量";
                                break;
                            }

                        case 2:
                            {
                                spd1_Main.ColumnHeader.Cells[withBlock4.Dan, withBlock4.Retu].Value = "出庫数量";
                                break;
                            }

                        case 5:
                            {
                                spd1_Main.ColumnHeader.Cells[withBlock4.Dan, withBlock4.Retu].Value = "差異(出庫)数量";
                                break;
                            }

                        default:
                            {
                                spd1_Main.ColumnHeader.Cells[withBlock4.Dan, withBlock4.Retu].Value = "数量";
                                break;
                            }
                    }
                }

                // 倉庫2の列表示を区分により切替え
                if (cboSyoriKbn.SelectedIndex == 4)
                {
                    spd1_Main.Columns[m_SpdInfo.Fld[5].Retu].Visible = true;
                }
                else
                {
                    spd1_Main.Columns[m_SpdInfo.Fld[5].Retu].Visible = false;
                }

                // 受注No行Noのヘッダー文言を処理区分により切替え
                if (cboSyoriKbn.SelectedIndex == 2 | cboSyoriKbn.SelectedIndex == 4)
                {
                    {
                        var withBlock5 = m_SpdInfo.Fld[15];
                        spd1_Main.ColumnHeader.Cells[withBlock5.Dan, withBlock5.Retu].Value = "受注No";
                    }

                    {
                        var withBlock6 = m_SpdInfo.Fld[16];
                        spd1_Main.ColumnHeader.Cells[withBlock6.Dan, withBlock6.Retu].Value = "行No";
                    }
                }
                else
                {
                    {
                        var withBlock7 = m_SpdInfo.Fld[15];
                        spd1_Main.ColumnHeader.Cells[withBlock7.Dan, withBlock7.Retu].Value = "";
                    }

                    {
                        var withBlock8 = m_SpdInfo.Fld[16];
                        spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "";
                    }
                }

                // Loads the detail rows of m_NskNew.Bd into the grid. A non-zero result returns
                // with strMsg for the finally block.
                if (SetSpdFromList(m_NskNew.Bd, ref strMsg) != 0)
                {
                    return;
                }

                // Totals are recalculated after the grid is filled, so they match the loaded rows.
                // The kind is remembered only on this success path, so any early return leaves
                // m_nInitSyoriKbnIdx unchanged.
                RefreshTotal();
                SubChangeMode(MyMode.Add_2);
                m_nInitSyoriKbnIdx = cboSyoriKbn.SelectedIndex;
            }
            catch (Exception ex)
            {
                var st = new StackTrace(new StackFrame(true));
                strMsg = ex.Message + "\r\n\r\n" + st.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + st.GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // Enabled is restored before the focus check because a child of a disabled form
                // reports Enabled as false. Without this step the check below would always fall
                // back to the next control after pnlHd.
                Enabled = true;
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                    {
                        ctlFocus.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlHd);
                    }

                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Moves to detail entry for an existing slip in Edit_2 or Delete_2. The header is filled
        /// from the stored slip m_NskNew rather than from defaults, and permission limits are
        /// written into m_GamenKyoka.
        /// </summary>
        private void SubModeEdit_2(MyMode PI_Mode)
        {
            string strMsg = "";
            Control ctlFocus = null;
            try
            {
                Enabled = false;
                HensuuClear_On_DataInput();
                m_NskOld.Initialize();
                // Because & binds tighter than |, this reads as (Edit_2 without edit rights) or
                // Delete_2. In either case value editing and row add, delete and move are all
                // switched off before the key check.
                if (PI_Mode == MyMode.Edit_2 & !m_Kengen.Edit | PI_Mode == MyMode.Delete_2)
                {
                    // A ref local, so the assignments change the m_GamenKyoka field itself.
                    ref var withBlock = ref m_GamenKyoka;
                    withBlock.EditValue = false;
                    withBlock.RowAdd = false;
                    withBlock.RowDel = false;
                    withBlock.RowMov = false;
                }

                if (ErrCheck_Edit_1(ref ctlFocus, ref strMsg) != 0)
                {
                    return;
                }

                // With edit rights on kind 5, only adding and moving rows are blocked; value
                // editing and row deletion stay as they were.
                if (PI_Mode == MyMode.Edit_2 & m_Kengen.Edit & cboSyoriKbn.SelectedIndex == 5)
                {
                    {
                        ref var withBlock1 = ref m_GamenKyoka;
                        withBlock1.RowAdd = false;
                        withBlock1.RowMov = false;
                    }
                }

                {
                    var withBlock2 = m_NskNew;
                    {
                        var withBlock3 = txtDenYmd;
                        withBlock3.Text = withBlock2.DEN_YMD;
                        withBlock3.Modified = false;
                        // For kind 5 the slip date cannot be changed; for every other kind it is
                        // editable.
                        if (cboSyoriKbn.SelectedIndex == 5)
                        {
                            withBlock3.ReadOnly = true;
                        }
                        else
                        {
                            withBlock3.ReadOnly = false;
                        }
                    }

                    {
                        // Fills m_Tanto from the slip's stored values without a master lookup,
                        // through a ref local so the field itself is changed.
                        ref var withBlock4 = ref m_Tanto;
                        withBlock4.TAN_CD = m_NskNew.TAN_CD;
                        withBlock4.TAN_RM = m_NskNew.TAN_RM;
                        withBlock4.BUKA_CD = m_NskNew.BUKA_CD;
                        withBlock4.JIGYOU_CD = m_NskNew.JIGYOU_CD;
                        withBlock4.JIGYOU_RM = m_NskNew.JIGYOU_RM;
                    }

                    {
                        var withBlock5 = m_Tanto;
                        {
                            var withBlock6 = txtTanCd;
                            withBlock6.Text = withBlock5.TAN_CD.Trim();
                            withBlock6.Modified = false;
                        }

                        lblTanRm.Text = withBlock5.TAN_RM.Trim();
                        lblJigyouRm.Text = withBlock5.JIGYOU_RM;
                        m_PreVal.JigyouCd = withBlock5.JIGYOU_CD;
                    }

                    {
                        var withBlock7 = txtTekiCd;
                        withBlock7.Text = withBlock2.TEKI_CD;
                        withBlock7.Modified = false;
                    }

                    txtTekiNm1.Text = withBlock2.TEKI_NM1;
                    txtTekiNm2.Text = withBlock2.TEKI_NM2;
                    Ctl_GcColorCombo cboDenku;
                    // Kind 5 lists only its own Tag code, without 790. This branch goes on
                    // whatever the call returns and leaves m_nInitDenkuIdx at its previous value.
                    if (cboSyoriKbn.SelectedIndex == 5)
                    {
                        cboDenku = cboEditor_Denku;
                        FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboDenku, ref strMsg, 1, "(C06.DENKU_CD IN ('" + Conversions.ToString(cboSyoriKbn.SelectedItem.Tag) + "'))");
                        cboEditor_Denku = cboDenku;
                    }
                    else if (cboSyoriKbn.SelectedIndex == 4)
                    {
                        cboDenku = cboEditor_Denku;
                        int intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboDenku, ref strMsg, 1, "(C06.DENKU_CD IN ('711','712', '790'))");
                        cboEditor_Denku = cboDenku;
                        if (intRet < 0)
                        {
                            return;
                        }

                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                    }
                    else
                    {
                        cboDenku = cboEditor_Denku;
                        int intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboDenku, ref strMsg, 1, "(C06.DENKU_CD IN ('" + Conversions.ToString(cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                        cboEditor_Denku = cboDenku;
                        if (intRet < 0)
                        {
                            return;
                        }

                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(cboSyoriKbn.SelectedItem.Tag));
                    }

                    // 数量項目名を入出庫区分により切り替え
                    {
                        // Uses the same index-to-header mapping as SubModeAdd_2.
                        var withBlock8 = m_SpdInfo.Fld[9];
                        switch (cboSyoriKbn.SelectedIndex)
                        {
                            case 3:
                                {
                                    spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "入出庫数量";
                                    break;
                                }

                            case 1:
                                {
                                    spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "入庫数量";
                                    break;
                                }

                            case 2:
                                {
                                    spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "出庫数量";
                                    break;
                                }

                            case 5:
                                {
                                    spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "差異(出庫)数量";
                                    break;
                                }

                            default:
                                {
                                    spd1_Main.ColumnHeader.Cells[withBlock8.Dan, withBlock8.Retu].Value = "数量";
                                    break;
                                }
                        }
                    }

                    // 倉庫2の列表示を区分により切替え
                    if (cboSyoriKbn.SelectedIndex == 4)
                    {
                        spd1_Main.Columns[m_SpdInfo.Fld[5].Retu].Visible = true;
                    }
                    else
                    {
                        spd1_Main.Columns[m_SpdInfo.Fld[5].Retu].Visible = false;
                    }

                    // 受注No行Noのヘッダー文言を処理区分により切替え
                    if (cboSyoriKbn.SelectedIndex == 2 | cboSyoriKbn.SelectedIndex == 4)
                    {
                        {
                            var withBlock9 = m_SpdInfo.Fld[15];
                            spd1_Main.ColumnHeader.Cells[withBlock9.Dan, withBlock9.Retu].Value = "受注No";
                        }

                        {
                            var withBlock10 = m_SpdInfo.Fld[16];
                            spd1_Main.ColumnHeader.Cells[withBlock10.Dan, withBlock10.Retu].Value = "行No";
                        }
                    }
                    else
                    {
                        {
                            var withBlock11 = m_SpdInfo.Fld[15];
                            spd1_Main.ColumnHeader.Cells[withBlock11.Dan, withBlock11.Retu].Value = "";
                        }

                        {
                            var withBlock12 = m_SpdInfo.Fld[16];
                            spd1_Main.ColumnHeader.Cells[withBlock12.Dan, withBlock12.Retu].Value = "";
                        }
                    }

                    // Same grid load as when adding, here showing the stored detail rows of the
                    // selected slip.
                    if (SetSpdFromList(m_NskNew.Bd, ref strMsg) != 0)
                    {
                        return;
                    }

                    // Unlike SubModeAdd_2, m_nInitSyoriKbnIdx is not updated, so opening an
                    // existing slip does not change the kind preselected for the next new slip.
                    RefreshTotal();
                    SubChangeMode(PI_Mode);
                }
            }
            catch (Exception ex)
            {
                var st = new StackTrace(new StackFrame(true));
                strMsg = ex.Message + "\r\n\r\n" + st.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + st.GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // Re-enabled before focusing for the same reason as in SubModeAdd_2: while the
                // form is disabled, ctlFocus.Enabled reads false.
                Enabled = true;
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                    {
                        ctlFocus.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlHd);
                    }

                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
    }
}
