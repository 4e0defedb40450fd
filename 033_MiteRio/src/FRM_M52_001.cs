/*
 * Sets up the product grid spdMaster once and then decides, for a range of rows, which of its
 * cells can be edited. SetSpdDefine fixes the grid's selection and input behaviour and registers
 * the named cell styles through SpdComm. It then lays out 109 columns with their header labels,
 * widths and visibility, and stores key column positions in m_ fields. Last, it splits every
 * listed column into visible and hidden item lists on MDL_M52_Main. SetSpdCellLock uses the same
 * hard-coded column indices, treating a row as saved when column 105 has text, so the two methods
 * must be changed together.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    internal partial class FRM_M52_001 : FRM_COM01_001
    {
        #region "定義書き込み"
        /// <summary>
        /// SPREAD表示定義（初期化時のみ実行）
        /// </summary>
        /// <returns>0=正常終了、-1=異常終了</returns>
        private int SetSpdDefine()
        {
            // Collects error text from the SpdComm style helpers through ref and from the catch
            // block; the finally block shows it in a message box whenever it is not empty, so
            // failures are reported inside this method rather than by the caller.
            string strMsg = "";
            // Holds -255 until every step has succeeded; the early returns after a failed style
            // registration and the catch path all leave it at -255, so a caller sees only 0 or
            // -255 from this method.
            int retValue = -255;
            try
            {

                // Hides the sheet tab strip in every case, so the grid always shows only its
                // active sheet.
                spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never;

                //フォーカスインジケータ表示（黄色）
                {
                    // Each SpdComm helper takes the grid by ref, so the control is copied into a
                    // local, passed in, and the local is written back to spdMaster in case the
                    // helper replaced the reference.
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    SpdComm.SetFocusIndicator(ref withBlock);
                    spdMaster = withBlock;
                }

                //半角アルファベットを全角入力に自動変換するよう設定
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    SpdComm.ChangeInputmap(ref withBlock);
                    spdMaster = withBlock;
                }

                //範囲選択制限（ブロック選択不可）
                spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;


                // Sets R1C1 cell references on the active sheet; together with the Single policy
                // and Cell unit below, the user can select only one cell at a time, never a row,
                // column or block.
                spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
                FarPoint.Win.Spread.Model.ISheetSelectionModel withBlock1 = spdMaster.ActiveSheet.Models.Selection;
                withBlock1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;

                //単一セル選択
                withBlock1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell;

                //画面入力
                spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal;

                //セルスタイルの登録
                {
                    // Registers, in a fixed order, the named styles that cells refer to by the
                    // C_STYLENAME_ constants. The first helper that returns non-zero stops the
                    // method at once, and the styles after it are never registered.
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //削除
                    int ret1 = SpdComm.AddNamedStyle_CheckBox(ref withBlock, C_STYLENAME_DELCHK, ref strMsg, false, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center);

                    spdMaster = withBlock;
                    // Returning here still runs the finally block, so any text the helper put into
                    // strMsg is shown before the -255 result reaches the caller.
                    if (ret1 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //テキスト(左寄せ)
                    int ret2 = SpdComm.AddNamedStyle_Text(ref withBlock, C_STYLENAME_TEXT, ref strMsg, 255, true, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center);
                    spdMaster = withBlock;
                    if (ret2 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //テキスト(右寄せ)
                    int ret3 = SpdComm.AddNamedStyle_Text(ref withBlock, C_STYLENAME_TEXT_RIGHT, ref strMsg, 255, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center);
                    spdMaster = withBlock;
                    if (ret3 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //日付
                    int ret4 = SpdComm.AddNamedStyle_DateTime(ref withBlock, C_STYLENAME_YMD, ref strMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, true, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center);
                    spdMaster = withBlock;
                    if (ret4 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //整数(桁数0、先頭ゼロ表示)
                    int ret5 = SpdComm.AddNamedStyle_Currency(ref withBlock, C_STYLENAME_INTEGER, 0, 0, 999999999, true, ref strMsg, true, true, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes);
                    spdMaster = withBlock;
                    if (ret5 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //ｲﾘｽ表示
                    int ret6 = SpdComm.AddNamedStyle_Currency(ref withBlock, C_STYLENAME_IRISUR, FK01.gKetaNAGASA_SYOSU_DISP, 0, 999999, true, ref strMsg, true, true, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes);
                    spdMaster = withBlock;
                    if (ret6 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //表示数量
                    int ret7 = SpdComm.AddNamedStyle_Currency(ref withBlock, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, 0, 9999999, true, ref strMsg, true, true, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes);
                    spdMaster = withBlock;
                    if (ret7 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //重量
                    int ret8 = SpdComm.AddNamedStyle_Currency(ref withBlock, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, 0, 9999999, true, ref strMsg, true, true, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes);
                    spdMaster = withBlock;
                    if (ret8 != 0)
                        return retValue;
                }
                {
                    FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                    //単価
                    int ret9 = SpdComm.AddNamedStyle_Currency(ref withBlock, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, true, ref strMsg, true, true, true, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes);
                    spdMaster = withBlock;
                    if (ret9 != 0)
                        return retValue;
                }

                // The column layout below is written straight into the active sheet; every index
                // from here on must stay below the column count set next.
                FarPoint.Win.Spread.SheetView withBlock2 = spdMaster.ActiveSheet;

                // Gives column indices 0 to 108. SetSpdCellLock, the m_ column fields and the
                // item-list loop all depend on these exact positions, so inserting a column means
                // renumbering every later index in both methods.
                withBlock2.ColumnCount = 109;
                // The sheet starts with no rows; the layout defines only the columns.
                withBlock2.RowCount = 0;

                //隠し列（チェック、行状態）
                withBlock2.Columns[0].Visible = false;
                // Columns 0 and 1 are hidden. Column 2 gets no label or width here and is the
                // column assigned to m_delCol below; SetSpdCellLock treats it separately from the
                // data columns.
                withBlock2.Columns[1].Visible = false;

                //商品コード
                {
                    // Each small block sets one column's header label and width; the label also
                    // becomes the item text in the column lists built at the end of this method.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[3];
                    column.Label = "ｺｰﾄﾞ";
                    column.Width = 110;
                }
                //商品名
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[4];
                    column.Label = "品名";
                    column.Width = 300;
                }
                //規格
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[5];
                    // The header text comes from the global FK01 setting, so it can change per
                    // installation without changing this code.
                    column.Label = FK01.gstrKIKAKU_TITLE;
                    column.Width = 150;
                }
                //カナ名
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[6];
                    column.Label = "カナ";
                    column.Width = 300;
                }
                //略名
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[7];
                    column.Label = "略名";
                    column.Width = 150;
                }
                //単位
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[8];
                    column.Label = "単位";
                    column.Width = 60;
                }
                //JANｺｰﾄﾞﾌﾗｸﾞ
                withBlock2.Columns[9].Visible = false;
                //事業所ｺｰﾄﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[10];
                    column.Label = "事業所";
                    column.Width = 100;
                }
                //JANｺｰﾄﾞ
                withBlock2.Columns[11].Visible = true;
                {
                    // Column 11 is set visible explicitly before its label and width, which places
                    // it in the visible item list.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[11];
                    column.Label = "JANコード";
                    column.Width = 100;
                }
                //在庫管理要否ﾌﾗｸﾞ
                withBlock2.Columns[12].Visible = false;
                //在庫管理要否
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[13];
                    column.Label = "在庫管理要否";
                    column.Width = 95;
                }
                //倉庫
                withBlock2.ColumnHeader.Cells[0, 14].ColumnSpan = 2;
                {
                    // The row-0 header cell at 14 spans two columns, so "倉庫" is drawn over both 14
                    // and 15. The label of 15 is hidden under the span but still feeds the item
                    // list.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[14];
                    column.Label = "倉庫";
                    column.Width = 55;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[15];
                    column.Label = "倉庫略名";
                    column.Width = 100;
                }
                //HIN_BNR1
                withBlock2.ColumnHeader.Cells[0, 16].ColumnSpan = 2;
                {
                    // The six HIN_BNR pairs repeat one pattern: a spanned header with the
                    // configured FK01 name over a code column and a name column. The name column
                    // is labelled with that same name plus "名称", so with an FK01 name of X the
                    // second column lists as "X名称".
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[16];
                    column.Label = FK01.gstrHIN_BNR1;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[17];
                    column.Label = FK01.gstrHIN_BNR1 + "名称";
                    column.Width = 150;
                }
                //HIN_BNR2
                withBlock2.ColumnHeader.Cells[0, 18].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[18];
                    column.Label = FK01.gstrHIN_BNR2;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[19];
                    column.Label = FK01.gstrHIN_BNR2 + "名称";
                    column.Width = 150;
                }
                //HIN_BNR3
                withBlock2.ColumnHeader.Cells[0, 20].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[20];
                    column.Label = FK01.gstrHIN_BNR3;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[21];
                    column.Label = FK01.gstrHIN_BNR3 + "名称";
                    column.Width = 150;
                }
                //HIN_BNR4
                withBlock2.ColumnHeader.Cells[0, 22].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[22];
                    column.Label = FK01.gstrHIN_BNR4;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[23];
                    column.Label = FK01.gstrHIN_BNR4 + "名称";
                    column.Width = 150;
                }
                //HIN_BNR5
                withBlock2.ColumnHeader.Cells[0, 24].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[24];
                    column.Label = FK01.gstrHIN_BNR5;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[25];
                    column.Label = FK01.gstrHIN_BNR5 + "名称";
                    column.Width = 150;
                }
                //HIN_BNR6
                withBlock2.ColumnHeader.Cells[0, 26].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[26];
                    column.Label = FK01.gstrHIN_BNR6;
                    column.Width = 60;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[27];
                    column.Label = FK01.gstrHIN_BNR6 + "名称";
                    column.Width = 100;
                }
                //通貨
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[28];
                    column.Label = "通貨";
                    column.Width = 60;
                }
                // The currency column is shown only when foreign-currency use is set to Ari in
                // FK01; for any other value it is hidden and goes to the hidden item list.
                if (FK01.gunyGAIKOKU_RIYO == FKDef.genmKyokaKbn.Ari)
                {
                    withBlock2.Columns[28].Visible = true;
                }
                else
                {
                    withBlock2.Columns[28].Visible = false;
                }
                //諸経費区分
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[29];
                    column.Label = "諸経費区分";
                    column.Width = 50;
                }
                //借方科目ｺｰﾄﾞ
                {
                    // Columns 30, 31 and 32 share the label "借方科目", and 34 to 36 share "借方補助", so
                    // the item list can contain the same text several times. Entries are told
                    // apart by column index, not by label.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[30];
                    column.Label = "借方科目";
                    column.Width = 60;
                }
                //借方科目名
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[31];
                    column.Label = "借方科目";
                    column.Width = 160;
                }
                //借方科目枝番ｺｰﾄﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[32];
                    column.Label = "借方科目";
                    column.Width = 60;
                }
                //借方補助使用
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[33];
                    column.Label = "借方補助使用";
                    column.Width = 60;
                }
                //借方補助枝番ｺｰﾄﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[34];
                    column.Label = "借方補助";
                    column.Width = 60;
                }
                //借方補助名
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[35];
                    column.Label = "借方補助";
                    column.Width = 160;
                }
                //借方補助桁数
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[36];
                    column.Label = "借方補助";
                    column.Width = 60;
                }
                // Column 29 depends only on the payables option being Ari, whatever the accounting
                // software setting is.
                if ((FK01.gunyMIHARAI_OPTION == FKDef.genmMiharaiOption.Ari))
                {
                    withBlock2.Columns[29].Visible = true;
                }
                else
                {
                    withBlock2.Columns[29].Visible = false;
                }
                // The & and | here are non-short-circuit boolean operators, so every comparison is
                // evaluated, but the result is the same as && and ||. The columns stay candidates
                // for display only with the option Ari and one of the three listed software
                // values.
                if ((FK01.gunyMIHARAI_OPTION == FKDef.genmMiharaiOption.Ari) & (FK01.gunyKAIKEI_SOFT == FKDef.genmKaikeiSoft.Yayoi | FK01.gunyKAIKEI_SOFT == FKDef.genmKaikeiSoft.Bugyo_i | FK01.gunyKAIKEI_SOFT == FKDef.genmKaikeiSoft.Daijin))
                {
                    // Each software case hides four of the seven columns from 30 to 36 and leaves
                    // three visible. Column 33 stays visible in all three cases.
                    switch (FK01.gunyKAIKEI_SOFT)
                    {

                        // With Bugyo_i, columns 30, 33 and 34 remain visible; for example, the
                        // code column 30 is shown and the name column 31 is hidden.
                        case FKDef.genmKaikeiSoft.Bugyo_i:
                            {
                                withBlock2.Columns[31].Visible = false;
                                withBlock2.Columns[35].Visible = false;
                                withBlock2.Columns[32].Visible = false;
                                withBlock2.Columns[36].Visible = false;
                                break;
                            }

                        // With Yayoi, columns 31, 33 and 35 remain visible, so the name columns
                        // show instead of the code columns.
                        case FKDef.genmKaikeiSoft.Yayoi:
                            {
                                withBlock2.Columns[30].Visible = false;
                                withBlock2.Columns[34].Visible = false;
                                withBlock2.Columns[32].Visible = false;
                                withBlock2.Columns[36].Visible = false;
                                break;
                            }
                        // With Daijin, columns 32, 33 and 36 remain visible.
                        case FKDef.genmKaikeiSoft.Daijin:
                            {
                                withBlock2.Columns[30].Visible = false;
                                withBlock2.Columns[34].Visible = false;
                                withBlock2.Columns[31].Visible = false;
                                withBlock2.Columns[35].Visible = false;
                                break;
                            }
                    }
                }
                else
                {
                    // The two-index Columns indexer hides the whole range from 30 to 36 at once,
                    // including column 33, which the switch never hides.
                    withBlock2.Columns[30, 36].Visible = false;
                }
                //商品区分4ｺｰﾄﾞ
                withBlock2.Columns[37].Visible = false;

                //課税区分ｺｰﾄﾞ(売上)
                withBlock2.ColumnHeader.Cells[0, 38].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    // Labels containing "\r\n" wrap onto two header lines. The header cell is
                    // bottom-aligned so these labels line up with single-line ones; the line break
                    // is removed again when the item list is built.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[38];
                    column.Label = "課税区分\r\n(売上)";
                    column.Width = 70;
                }
                //課税区分枝番(売上)
                withBlock2.Columns[39].Visible = false;

                //課税区分ｺｰﾄﾞ(仕入)
                withBlock2.ColumnHeader.Cells[0, 40].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[40];
                    column.Label = "課税区分\r\n(仕入)";
                    column.Width = 70;
                }
                //課税区分枝番(仕入)
                withBlock2.Columns[41].Visible = false;

                //商品種別ｺｰﾄﾞ(発注)
                withBlock2.ColumnHeader.Cells[0, 42].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[42];
                    column.Label = "商品種別\r\n(発注)";
                    column.Width = 70;
                }
                //商品種別枝番(発注)
                withBlock2.Columns[43].Visible = false;

                //商品種別ｺｰﾄﾞ(仕入)
                withBlock2.ColumnHeader.Cells[0, 44].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[44];
                    column.Label = "商品種別\r\n(仕入)";
                    column.Width = 70;
                }
                //商品種別枝番(仕入)
                withBlock2.Columns[45].Visible = false;

                //商品種別ｺｰﾄﾞ(受注)
                withBlock2.ColumnHeader.Cells[0, 46].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[46];
                    column.Label = "商品種別\r\n(受注)";
                    column.Width = 70;
                }
                //商品種別枝番(受注)
                withBlock2.Columns[47].Visible = false;

                //商品種別ｺｰﾄﾞ（売上)
                withBlock2.ColumnHeader.Cells[0, 48].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[48];
                    column.Label = "商品種別\r\n(売上)";
                    column.Width = 70;
                }
                //商品種別枝番(売上)
                withBlock2.Columns[49].Visible = false;

                //商品種別ｺｰﾄﾞ（入出庫)
                withBlock2.ColumnHeader.Cells[0, 50].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[50];
                    column.Label = "商品種別\r\n(入出庫)";
                    column.Width = 70;
                }
                //商品種別枝番(入出庫)
                withBlock2.Columns[51].Visible = false;

                //商品種別ｺｰﾄﾞ（生産)
                withBlock2.ColumnHeader.Cells[0, 52].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[52];
                    column.Label = "商品種別\r\n(生産)";
                    column.Width = 70;
                }

                //商品区分
                withBlock2.ColumnHeader.Cells[0, 53].ColumnSpan = 5;
                {
                    // The header at 53 spans five columns, so one label "商品区分1～5" covers 53 to 57.
                    // Columns 54 to 57 get only a width, and the item-list loop skips them.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[53];
                    column.Label = "商品区分1～5";
                    column.Width = 25;
                }
                // 54 to 57 have no label of their own; their width matches column 53, so the five
                // narrow columns sit evenly under the spanned header.
                withBlock2.Columns[54].Width = 25;
                withBlock2.Columns[55].Width = 25;
                withBlock2.Columns[56].Width = 25;
                withBlock2.Columns[57].Width = 25;

                //粗利益金額
                withBlock2.Columns[58].Visible = false;
                //金額端数区分
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[59];
                    column.Label = "金額端数区分";
                    column.Width = 95;
                }
                //原価ゼロ除外フラグ
                withBlock2.Columns[60].Visible = false;
                //掛率使用要否
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[61];
                    column.Label = "掛率使用要否";
                    column.Width = 95;
                }
                //入社手当開始日
                withBlock2.Columns[62].Visible = false;
                //棚卸評価方法ｺｰﾄﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[63];
                    column.Label = "棚卸評価法";
                    column.Width = 130;
                }
                //棚卸評価方法
                withBlock2.Columns[64].Visible = false;
                //売上原価計算方法ｺｰﾄﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[65];
                    column.Label = "売上原価計算法";
                    column.Width = 130;
                }
                //売上原価計算方法
                withBlock2.Columns[66].Visible = false;
                //予定数量管理要否ﾌﾗｸﾞ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[67];
                    column.Label = "予定数量管理要否";
                    column.Width = 80;
                }
                //償却予定数量
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[68];
                    column.Label = "償却予定数量";
                    column.Width = 100;
                }
                //消積みﾛｯﾄ数
                withBlock2.Columns[69].Visible = false;
                //単価区分
                {
                    // Column 70 receives a label and width and is then hidden, so it goes to the
                    // hidden item list under "単価区分" rather than being dropped.
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[70];
                    column.Label = "単価区分";
                    column.Width = 75;
                }
                withBlock2.Columns[70].Visible = false;

                //得意先
                withBlock2.ColumnHeader.Cells[0, 71].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[71];
                    column.Label = "得意先";
                    column.Width = 125;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[72];
                    column.Label = "得意先略名";
                    column.Width = 160;
                }
                //仕入先
                withBlock2.ColumnHeader.Cells[0, 73].ColumnSpan = 2;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[73];
                    column.Label = "仕入先";
                    column.Width = 125;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[74];
                    column.Label = "仕入先略名";
                    column.Width = 160;
                }

                //単位重量
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[75];
                    column.Label = "単位重量";
                    column.Width = 90;
                }
                //重量単位
                withBlock2.ColumnHeader.Cells[0, 76].VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom;
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[76];
                    column.Label = "重量\r\n単位";
                    column.Width = 60;
                }
                //標準入数
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[77];
                    column.Label = "標準入数";
                    column.Width = 90;
                }
                //発注ロット
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[78];
                    column.Label = "発注ﾛｯﾄ";
                    column.Width = 70;
                }
                //リードタイム
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[79];
                    column.Label = "ﾘｰﾄﾞﾀｲﾑ";
                    column.Width = 70;
                }
                //標準原価単価
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[80];
                    column.Label = "標準原価単価(税抜)";
                    column.Width = 100;
                }
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[81];
                    column.Label = "標準原価ｹｰｽ単価(税抜)";
                    column.Width = 100;
                }
                // Column 81 is labelled but hidden, like 84, 85, 96 and 97 below, so these columns
                // sit in the hidden item list with readable names.
                withBlock2.Columns[81].Visible = false;

                //標準売上単価(税抜) SET_TNK1
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[82];
                    column.Label = "標準売上単価\r\n(税抜)";
                    column.Width = 100;
                }

                //標準売上単価(税込) SET_TNK1
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[83];
                    column.Label = "標準売上単価\r\n(税込)";
                    column.Width = 100;
                }

                //標準売上ケース単価(税抜) SET_TNK1
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[84];
                    column.Label = "標準売上ｹｰｽ単価\r\n(税抜)";
                    column.Width = 100;
                }

                //標準売上ケース単価(税込) SET_TNK1
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[85];
                    column.Label = "標準売上ｹｰｽ単価\r\n(税込)";
                    column.Width = 100;
                }
                // Only the case-price columns 84 and 85 are hidden; the unit-price columns 82 and
                // 83 beside them stay visible.
                withBlock2.Columns[84].Visible = false;
                withBlock2.Columns[85].Visible = false;

                //売上単価１(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[86];
                    column.Label = "売上単価１\r\n(税抜)";
                    column.Width = 100;
                }

                //売上単価１(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[87];
                    column.Label = "売上単価１\r\n(税込)";
                    column.Width = 100;
                }

                //売上単価２(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[88];
                    column.Label = "売上単価２\r\n(税抜)";
                    column.Width = 100;
                }

                //売上単価２(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[89];
                    column.Label = "売上単価２\r\n(税込)";
                    column.Width = 100;
                }

                //売上単価３(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[90];
                    column.Label = "売上単価３\r\n(税抜)";
                    column.Width = 100;
                }

                //売上単価３(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[91];
                    column.Label = "売上単価３\r\n(税込)";
                    column.Width = 100;
                }

                //売上単価４(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[92];
                    column.Label = "売上単価４\r\n(税抜)";
                    column.Width = 100;
                }

                //売上単価４(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[93];
                    column.Label = "売上単価４\r\n(税込)";
                    column.Width = 100;
                }

                //標準仕入単価(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[94];
                    column.Label = "標準仕入単価\r\n(税抜)";
                    column.Width = 100;
                }

                //標準仕入単価(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[95];
                    column.Label = "標準仕入単価\r\n(税込)";
                    column.Width = 100;
                }
                //標準仕入ケース単価(税抜)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[96];
                    column.Label = "標準仕入ｹｰｽ単価\r\n(税抜)";
                    column.Width = 100;
                }

                //標準仕入ケース単価(税込)
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[97];
                    column.Label = "標準仕入ｹｰｽ単価\r\n(税込)";
                    column.Width = 100;
                }
                // The purchase case-price columns 96 and 97 are hidden in the same way as the
                // sales case-price columns.
                withBlock2.Columns[96].Visible = false;
                withBlock2.Columns[97].Visible = false;


                //備考 
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[98];
                    column.Label = "備考";
                    column.Width = 300;
                }
                //備考 2
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[99];
                    column.Label = "備考2";
                    column.Width = 300;
                }
                //備考 3
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[100];
                    column.Label = "備考3";
                    column.Width = 300;
                }
                //画像
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[101];
                    column.Label = "画像";
                    column.Width = 300;
                }
                //画像パス
                withBlock2.Columns[102].Visible = false;
                //使用区分
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[103];
                    column.Label = "使用区分";
                    column.Width = 100;
                }
                //加重平均原価フラグ
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[104];
                    // Column 104 is labelled "完成品/ｾｯﾄ品"; SetSpdCellLock makes it uneditable in the
                    // editable branch.
                    column.Label = "完成品/ｾｯﾄ品";
                    column.Width = 100;
                }
                //登録日時
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[105];
                    column.Label = "登録日時";
                    column.Width = 140;
                }
                //更新日時
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[106];
                    column.Label = "更新日時";
                    column.Width = 140;
                }
                //入力担当者
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[107];
                    column.Label = "入力担当者";
                    column.Width = 95;
                }
                //更新回数
                {
                    FarPoint.Win.Spread.Column column = withBlock2.Columns[108];
                    column.Label = "更新回数";
                    column.Width = 70;
                }
                // Drops only the local reference to the sheet; the grid keeps every setting made
                // above.
                withBlock2 = null;

                //SPREAD列タイトル
                m_chgCol = 0;
                // These fields record where key columns sit in the layout above. The delete column
                // is 2, code 3, name 4 and short name 7, and they must follow any change to the
                // column order.
                m_delCol = 2;
                m_cdCol = 3;
                m_nmCol = 4;
                m_rmCol = 7;
                // Column 105 holds the registration date-time. SetSpdCellLock reads the same
                // column, with the same literal 105, to tell saved rows (text present) from new
                // ones (empty).
                m_trkCol = 105;

                //項目リストの作成（コンボボックス用）
                MDL_M52_Main.m_itiranColList = new System.Collections.Generic.List<MDL_M52_Main.typItiranItem>();
                // Both lists are created anew on each call, so running this method again replaces
                // the previous contents instead of adding duplicates.
                MDL_M52_Main.m_itiranColHyojiOff = new System.Collections.Generic.List<MDL_M52_Main.typItiranItem>();
                {
                    FarPoint.Win.Spread.SheetView withBlock = spdMaster.ActiveSheet;
                    // The loop runs after all visibility settings, so the split between the two
                    // lists shows the final state, including the results that depend on the FK01
                    // options.
                    for (int i = 0, loopTo = withBlock.ColumnCount - 1; i <= loopTo; i++)
                    {
                        // Skips the delete column 2, the code and name columns 3 and 4, and the
                        // unlabelled columns 54 to 57. Every other index from 0 to 108, hidden
                        // columns 0 and 1 included, becomes an item.
                        if (i != 2 & i != 3 & i != 4 & i != 54 & i != 55 & i != 56 & i != 57)
                        {
                            var typ = new MDL_M52_Main.typItiranItem();
                            // Each item keeps the column index and the header text with line
                            // breaks removed; for example, "課税区分\r\n(売上)" becomes "課税区分(売上)".
                            typ.Initialize(i, withBlock.Columns[i].Label.Replace("\r\n", ""));
                            // Columns hidden above, such as 0, 1, 9 and 70, go to
                            // m_itiranColHyojiOff, and visible ones go to m_itiranColList. A
                            // column whose visibility follows the FK01 settings can land in either
                            // list.
                            if ((withBlock.Columns[i].Visible == false))
                            {
                                MDL_M52_Main.m_itiranColHyojiOff.Add(typ);
                            }
                            else
                            {
                                MDL_M52_Main.m_itiranColList.Add(typ);
                            }
                        }
                    }
                }
                // This is the only place that reports success, reached after every style and
                // column step has completed without an early return or exception.
                retValue = 0;
            }
            catch (Exception ex)
            {
                // A StackTrace created here has this method as frame 0, so the message names the
                // declaring type and SetSpdDefine after the exception text.
                var objException = new System.Diagnostics.StackTrace();
                var objFrame = objException.GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                // Null is treated as empty, so the box appears only for real text. Text that a
                // style helper left in strMsg is shown even when that helper returned 0.
                if ((strMsg ?? "") != (""))
                {
                    MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            // Returns 0 after full setup, or -255 after a failed style registration or a caught
            // exception.
            return retValue;
        }
        #endregion

        #region "セル制御"

        /// <summary>
        /// ロックする/しない
        /// </summary>
        /// <param name="PI_FirstRow">対象行Start</param>
        /// <param name="PI_LastRow">対象行End</param>
        /// <param name="PO_ErrMsg"></param>
        /// <returns>0=正常終了、-1=異常終了</returns>
        private int SetSpdCellLock(int PI_FirstRow, int PI_LastRow, ref string PO_ErrMsg)
        {

            // i holds the single column, or the start of a range, passed to SetCellState in the
            // editable branch, and ii holds the end of the one range of columns 105 to 108.
            int i;
            int ii;
            // Stays at -255 if an exception is caught; otherwise set to 0, even if
            // SetSpdCellLock_ByVal has written a message into PO_ErrMsg.
            int retValue = -255;
            try
            {

                // Cleared first so the caller gets only messages from this call. The decisions
                // below read column 105 of PI_FirstRow only and apply the result to every row up
                // to PI_LastRow, so all rows in the range are treated like the first.
                PO_ErrMsg = "";

                //削除権限チェック
                if (MDL_M52_Main.m_kengenDel == true | string.Compare(spdMaster.ActiveSheet.Cells[PI_FirstRow, 105].Text, "") == 0)
                {
                    {
                        // Reached when the user has delete permission, or when the first row's
                        // column 105 is empty, meaning the row has not been saved yet. A new row
                        // can therefore always be marked for deletion, even without delete
                        // permission.
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        // Changes only column 2, the delete checkbox column, from PI_FirstRow to
                        // PI_LastRow.
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.Editable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    // Sets Locked directly on the same cell range after the state call, so the
                    // checkbox accepts input.
                    spdMaster.ActiveSheet.Cells[PI_FirstRow, 2, PI_LastRow, 2].Locked = false;
                }
                else
                {
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        // A saved row without delete permission gets a delete column that cannot
                        // be edited and is skipped.
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    // Locks the checkbox range to match the uneditable state.
                    spdMaster.ActiveSheet.Cells[PI_FirstRow, 2, PI_LastRow, 2].Locked = true;
                }

                //未登録データでかつ登録権限あり、または登録済データでかつ修正権限あり
                if (MDL_M52_Main.m_kengenAdd & string.Compare(spdMaster.ActiveSheet.Cells[PI_FirstRow, 105].Text, "") == 0
                | MDL_M52_Main.m_kengenEdt & string.Compare(spdMaster.ActiveSheet.Cells[PI_FirstRow, 105].Text, "") != 0)
                {
                    {
                        // Reached for a new row when the user has add permission, or for a saved
                        // row when the user has edit permission. For example, a saved row with
                        // m_kengenEdt false falls to the else branch and becomes read-only.
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        // Opens every column from 3 to the last one for editing; the calls after
                        // this narrow it back down, so they must come after this one.
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, 3, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip);
                        withBlock.ActiveSheet = withBlock1;
                    }

                    //商品コードは登録済みのSPREADでは編集不可
                    if (string.Compare(spdMaster.ActiveSheet.Cells[PI_FirstRow, 105].Text, "") != 0)
                    {
                        {
                            // Once a row has a registration date-time, its product code in column
                            // 3 is read-only while the other fields stay editable.
                            FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                            FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                            SpdComm.SetCellState(ref withBlock1, PI_FirstRow, 3, PI_LastRow, 3, SpdComm.genmCellState.UnEditable_Skip);
                            withBlock.ActiveSheet = withBlock1;
                        }
                    }
                    // Columns 15, 17, 19, 21, 23, 25 and 27 are the name columns beside each code
                    // column of the paired headers; they are set uneditable one by one.
                    i = 15;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        // Each call covers a single column, from PI_FirstRow to PI_LastRow,
                        // because both column arguments are the same i.
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 17;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 19;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 21;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 23;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 25;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 27;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    // Columns 72 and 74 are the short-name columns beside the 得意先 and 仕入先 code
                    // columns, and they are made uneditable the same way.
                    i = 72;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    i = 74;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    // Column 104, labelled "完成品/ｾｯﾄ品", is uneditable even for users who can edit
                    // the row.
                    i = 104;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, i, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }
                    // One call covers the range 105 to 108: registration date-time, update
                    // date-time, input person and update count, which the user can never edit.
                    i = 105;
                    ii = 108;
                    {
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, i, PI_LastRow, ii, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }

                    // Runs last so its cell states are applied on top of those set above. Whatever
                    // message it leaves in PO_ErrMsg reaches the caller, and this method still
                    // returns 0.
                    SetSpdCellLock_ByVal(PI_FirstRow, PI_LastRow, ref PO_ErrMsg);
                }
                else
                {
                    {
                        // Covers columns 2 to the last one, so it is applied after and over the
                        // delete-column decision made at the start of the method.
                        FarPoint.Win.Spread.FpSpread withBlock = spdMaster;
                        FarPoint.Win.Spread.SheetView withBlock1 = withBlock.ActiveSheet;
                        SpdComm.SetCellState(ref withBlock1, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip);
                        withBlock.ActiveSheet = withBlock1;
                    }

                }
                // 0 means every state change ran without an exception; it does not mean that
                // PO_ErrMsg is empty.
                retValue = 0;
            }
            catch (Exception ex)
            {
                // Builds the same kind of message as SetSpdDefine, naming this method. It only
                // fills PO_ErrMsg, with no message box, so showing the error is up to the caller.
                var objException = new System.Diagnostics.StackTrace();
                var objFrame = objException.GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            // Returns 0 after all cell states are set, or -255 when an exception was caught.
            return retValue;
        }
        #endregion
    }
}
