' Loads a list of contract detail records into the spd1_Main grid and keeps the header and grid
' amounts in step as the user edits them. SetSpdFromList clears the grid and calls SpdAddNewRow
' and then SetSpd_OneLine for each record, so each record fills a block of m_SpdInfo.DanSuu rows.
' Each field sits at row offset Fld(n).Dan and column Fld(n).Retu inside its block. Grid handlers
' read cells, recompute them and refresh totals, while the header handlers chain item code to
' quantity and then to amount, filling unit price, tax rate, tax and gross margin. Most methods
' turn an exception into a message naming the class and method, and either return it with -255 or
' show it in a message box.
Imports System.Runtime.InteropServices.Marshal
Imports GrapeCity.Win.MultiRow
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Math
Imports FarPoint.CalcEngine
Imports FarPoint.Win

Imports Microsoft.Office.Interop
Imports FarPoint.Win.Spread.Model
Imports MiteRio.CellEditer.SpreadNumInputWithRangeCheck
Imports GrapeCity.Win.Editors
Imports GrapeCity.Windows.SpreadGear
Imports GrapeCity.Win.Buttons

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

    '''' <summary>リストから一括描画(クリア後実行)</summary>
    '''' <param name="PI_Bd">契約データリスト</param>
    '''' <param name="PO_ErrMsg"></param>
    '''' <returns>  0:正常
    ''''           -255:異常
    ''''   Grid上のデータについても全てチェックする(エラーであればその時点で処理終了)
    '''' </returns>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D45_Kyk.gtypKykBd),
                                ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless control reaches the end of the Try; a failing row jumps to
        ' EndSub past the Catch, so the caller gets -255 with that row's message already in
        ' PO_ErrMsg.
        Dim lngFncRtn As Integer = -255


        Try

            PO_ErrMsg = ""

            ' Clearing to zero rows first lets each record's block start at I * DanSuu while
            ' SpdAddNewRow always appends at the current RowCount; for example, with DanSuu 2 the
            ' third record (I = 2) starts at row 4.
            spd1_Main.RowCount = 0

            For I = 0 To PI_Bd.Count - 1

                SpdAddNewRow(spd1_Main.RowCount)

                Dim intRow As Integer = I * m_SpdInfo.DanSuu

                ' One bad record stops the whole fill, and the rows written before it stay in the
                ' grid.
                If SetSpd_OneLine(intRow, PI_Bd(I), PO_ErrMsg) <> 0 Then
                    GoTo EndSub
                End If

                ' For MaeSieq contracts only the last record's amount (Fld 4) and cost amount (Fld
                ' 6) are made non-editable; earlier records keep the state SpdSetCellState_OneLine
                ' gave them.
                If m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
                    If I = PI_Bd.Count - 1 Then
                        With m_SpdInfo.Fld(4)
                            SpdComm.SetCellState_Editable(spd1_Main, intRow + .Dan, .Retu, False)
                        End With

                        With m_SpdInfo.Fld(6)
                            SpdComm.SetCellState_Editable(spd1_Main, intRow + .Dan, .Retu, False)
                        End With
                    End If
                End If

            Next

            ' The blank row for adding goes after all data rows and never passes through
            ' SetSpd_OneLine, so it keeps only the state SpdAddNewRow gives it.
            If m_GamenKyoka.RowAdd Then
                '追加用の空行
                SpdAddNewRow(spd1_Main.RowCount)
            End If

            '閲覧モード対応
            If Not m_GamenKyoka.EditValue Then

                ' In view-only mode every displayed column of every row is locked and skipped,
                ' including the blank add row; the RowCount check avoids building a range ending
                ' at row -1.
                With spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True

                        SpdComm.SetCellState(spd1_Main,
                                             0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1,
                                             SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With

            End If

            '並び順に問題が無ければ、以下の処理を追加（行指定の操作でトラブル発生の為）
            If spd1_Main.RowCount > 0 Then

                ' The active cell is first placed on the first unfrozen cell, with frozen counts
                ' of 0 meaning row or column 0, and scrolled to the top left before the search for
                ' an editable cell.
                With spd1

                    Dim pi_lngRow As Integer = 0
                    Dim pi_lngCol As Integer = 0

                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            pi_lngRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            pi_lngCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(pi_lngRow, pi_lngCol)
                    End With
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With

                '編集可能セルを探し、セルをフォーカスする  tag → 編集可能セルを抽出
                With spd1
                    ' The search starts at (0,0) and writes the first editable, non-skipped cell
                    ' into m_curRow and m_curCol, which are then made active, scrolled into view
                    ' and handed to ShowEditor.
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With
                ShowEditor(m_curRow, m_curCol, False, False)


            End If

            lngFncRtn = 0
        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message ends with this class and method
            ' name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        End Try
EndSub:
        SetSpdFromList = lngFncRtn

    End Function
    ''' <summary>
    ''' The delete check of the new block is editable only when row deletion is allowed and the
    ''' block is not the last DanSuu rows. With DanSuu 2 and six rows after the add, a block at row
    ''' 4 fails 4 &lt; 4 and is locked, which is why SetSpd_OneLine sets this cell again for loaded
    ''' records.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim strEM As String = ""
        Try

            'TAG頭に追加
            SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.None, "*")

            With m_SpdInfo


                'Grid上の削除チェックボックス編集許可
                If m_GamenKyoka.RowDel AndAlso PI_RowPos < spd1_Main.RowCount - (.DanSuu) Then
                    With .Fld(0)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main,
                                                          PI_RowPos + .Dan, .Retu, True)
                    End With
                Else
                    With .Fld(0)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main,
                                                          PI_RowPos + .Dan, .Retu, False)
                    End With
                End If
            End With

            SpdSetCellState_OneLine(PI_RowPos)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            ' Errors are shown here instead of being returned, so SetSpdFromList carries on with
            ' the next step even if adding the row failed.
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Writes one record into the block starting at PI_FirstRow and then reapplies the block's cell
    ''' states; returns 0, or -255 with the message in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpd_OneLine(ByVal PI_FirstRow As Integer,
                                    ByVal PI_OneBd As CLS_D45_Kyk.gtypKykBd,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            With m_SpdInfo

                ' The record's line number goes in the row header of the block's first row, not in
                ' a data column.
                spd1_Main.RowHeader.Cells(PI_FirstRow, 0).Value = PI_OneBd.LINE_NO

                '削除(固定フィールド)
                With .Fld(0)
                    ' The delete check always starts unchecked when records are loaded, whatever
                    ' the record holds.
                    SpdComm.SetCellValue_Boolean(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             False)  '削除のチェック状態
                End With

                '売上日付
                With .Fld(1)
                    ' The stored sales date is passed through Com06.Com06_99toDD before being
                    ' written as a date value.
                    SpdComm.SetCellValue_Date(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             Com06.Com06_99toDD(PI_OneBd.URI_YMD))
                End With
                '予定数量
                With .Fld(2)
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.YOTEI_SUR)
                End With
                '予定単価
                With .Fld(3)
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.YOTEI_TANKA)
                End With
                '予定金額
                With .Fld(4)
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.YOTEI_KIN)
                End With
                '予定原単価
                With .Fld(5)
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.YOTEI_GENTANKA)
                End With
                '予定原価額ZEIOFF
                With .Fld(6)
                    SpdComm.SetCellValue_Decimal(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.YOTEI_GEN_ZEIOFF)
                End With
                '倉庫CD
                With .Fld(7)
                    SpdComm.SetCellValue_String(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.SOUKO_CD)
                End With
                '倉庫名
                With .Fld(8)
                    SpdComm.SetCellValue_String(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.SOUKO_RM)
                End With
                '備考
                With .Fld(9)
                    SpdComm.SetCellValue_String(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.BIKOU)
                End With

                '停止FL
                With .Fld(10)
                    ' Any nonzero STOP_FL shows as checked.
                    SpdComm.SetCellValue_Boolean(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.STOP_FL <> 0)
                End With

                '納品伝票№ (非表示:更新用)
                With .Fld(11)
                    SpdComm.SetCellValue_String(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.URI_DEN_NO)
                End With

                '明細№ (非表示:更新用)
                With .Fld(12)
                    SpdComm.SetCellValue_Integer(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.MEI_SEQ)
                End With

                '売上データ№ (非表示:更新用)
                With .Fld(13)
                    SpdComm.SetCellValue_Integer(spd1_Main,
                                             PI_FirstRow + .Dan,
                                             .Retu,
                                             PI_OneBd.URI_DATA_NO)
                End With

                'Grid上の削除チェックボックス編集許可
                If m_GamenKyoka.RowDel Then
                    ' This overrides the lock SpdAddNewRow put on the delete check while this
                    ' block was the last one, so loaded records become deletable whenever RowDel
                    ' is allowed.
                    With .Fld(0)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main,
                                                          PI_FirstRow + .Dan, .Retu, True)
                    End With
                Else
                    With .Fld(0)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main,
                                                          PI_FirstRow + .Dan, .Retu, False)
                    End With
                End If

            End With

            ' The per-row cell states are applied last, after all values and the delete check are
            ' set.
            SpdSetCellState_OneLine(PI_FirstRow)

            intFncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念

        End Try
        SetSpd_OneLine = intFncRtn

    End Function

    ''' <summary>
    ''' Reacts to a change of the delete check at PI_FirstRow. When checked, every cell right of the
    ''' delete column in all DanSuu rows becomes non-editable, the stop flag is locked and the block
    ''' gets the dead-row colour. When unchecked, the colour is reset and SpdSetCellState_OneLine
    ''' restores the normal states. Renumbering and totals run in both cases.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)

        Dim strEM As String = ""

        Try
            With m_SpdInfo


                Dim blnDelChk As Boolean
                With .Fld(0)
                    blnDelChk = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                If blnDelChk Then
                    'チェック処理
                    For intRow = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For intCol = (.Fld(0).Retu + 1) To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main,
                                                          intRow, intCol, False)
                        Next
                    Next

                    ' The stop flag also gets Locked set directly, in addition to the edit state
                    ' set in the loop above.
                    With m_SpdInfo.Fld(10)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With

                    'Grid用背景色判定のフラグ
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    'チェック解除処理
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With

            SpdReNumber()
            RefreshTotal(-1)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the cost amount (Fld 6) from quantity × cost unit price and the amount (Fld 4)
    ''' from quantity × unit price, both rounded with the customer's KNG_HSU_FL. It writes each one
    ''' and runs that field's own handler, so dependent cells update as if the value had been typed.
    ''' </summary>
    Private Sub SpdInput_On_Sur_Bd(ByVal PI_FirstRow As Integer)

        Dim strEM As String = ""
        Dim decSur As Decimal
        Dim decGentanka As Decimal
        Dim decTanka As Decimal

        Dim decGenkagaku As Decimal
        Dim decKin As Decimal

        Try

            With m_SpdInfo
                '数量
                With .Fld(2)
                    decSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '原単価
                With .Fld(5)
                    decGentanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '単価
                With .Fld(3)
                    decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                AutoCalc_Genka(decSur, decGentanka, m_Toksk.KNG_HSU_FL, decGenkagaku)
                With .Fld(6)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decGenkagaku)
                End With
                ' The cost handler runs before the amount is computed, so anything it derives
                ' already uses the new cost amount.
                SpdInput_On_Genka(PI_FirstRow)

                AutoCalc_Kin(decSur, decTanka, m_Toksk.KNG_HSU_FL, decKin)
                With .Fld(4)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKin)
                End With
                SpdInput_On_Kin(PI_FirstRow)

                RefreshTotal(-1)

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' An empty date falls back to today as yyyyMMdd. The rate is looked up for the tax class in
    ''' the selected item's Tag at that date and shown in lblZeirit. Any exception, such as no item
    ''' being selected, returns 0 without a message and leaves the label unchanged.
    ''' </summary>
    Private Function GetZeiritu(ByVal PI_ymd As String) As Integer
        Dim strEM As String = ""
        Dim strKazeiKbn As String
        Dim intZeirit As Integer = 0

        Try
            If PI_ymd.Trim = "" Then
                PI_ymd = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            strKazeiKbn = CStr(cboKazei.SelectedItem.Tag)
            intZeirit = FK14_GetZeirit(m_KazeiAll, strKazeiKbn, PI_ymd)

            lblZeirit.Text = intZeirit.ToString
        Catch ex As Exception
            'エラー処理は行わない
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return intZeirit
    End Function

    ''' <summary>
    ''' Stores the chosen item in m_Hin and fills the header from it, or clears the item when HIN_CD
    ''' is empty. The unit price comes from FK08.GetUriTnk for the delivery destination code, the
    ''' item and the current quantity, and its return value is not checked here.
    ''' </summary>
    Private Sub HdInput_On_HinCd_Input(ByVal PI_HinRec As FK02.gtypHin_Rec)
        Dim strEM As String = ""

        Try
            '品情報
            m_Hin = PI_HinRec

            If m_Hin.HIN_CD <> "" Then

                txtHinCd.Text = m_Hin.HIN_CD.Trim
                txtHinNm1.Text = m_Hin.HIN_NM.Trim
                txtKikaku.Text = m_Hin.HIN_NM2.Trim
                cboTaniNm.Text = m_Hin.TANI_NM.Trim
                '単価

                '3.0. D450_IF01：得意先別品売上単価取得APIを共通利用     2020/12/17

                Dim decTnk As Decimal = 0
                Dim intFindMode As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                FK08.GetUriTnk(m_FK08UriTnkArg,
                               0, txtNounyuCd.Text, m_Hin.HIN_CD,
                               FKDef.genmTankaFl.parSur, txtSur.Value.Value, Decimal.Zero, decTnk, intFindMode, FKDef.genmKakerituYouhi.Need)


                txtTanka.Value = CDec(decTnk)

                'データ未取得な際、空文字を参照しようとして落ちる対応
                Dim ZeiritsuCombo As Object
                ' When the contract has no tax processing (Nasi), the tax class combo is set to
                ' code "A9" and the rate shows 0. Otherwise the combo takes the item's sales tax
                ' class, and the rate is looked up for it at m_KjnDate.TaxKjnYmd.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then

                    ZeiritsuCombo = cboKazei
                    FK04.FK04_GetComboSelectIndex(ZeiritsuCombo, "A9", True, 0, 0)
                    lblZeirit.Text = "0" '消費税非課税の場合は税率0
                Else

                    ZeiritsuCombo = cboKazei
                    FK04.FK04_GetComboSelectIndex(ZeiritsuCombo, m_Hin.KAZEI_URICD, True, 0, 0)
                    lblZeirit.Text = FK14_GetZeirit(m_KazeiAll, m_Hin.KAZEI_URICD, m_KjnDate.TaxKjnYmd).ToString

                End If

                ' The cost unit price is set before HdInput_On_Sur runs, so the cost amount
                ' computed there uses this item's price.
                txtGentanka.Value = CDec(CDec(m_Hin.HGEN_TNK_NUKI))

                '数量、単価から金額の自動計算
                HdInput_On_Sur()

            Else
                'コードクリア時
                HdInput_On_HinCd_Clear()
            End If
            ' The update button is enabled on both the set path and the clear path.
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Resets m_Hin and the code, name and spec boxes, but leaves unit price, unit name and tax
    ''' class as they are, then recomputes the amounts with the cleared item code.
    ''' </summary>
    Private Sub HdInput_On_HinCd_Clear()
        Dim strEM As String = ""
        Try

            m_Hin.Initialize()

            txtHinCd.Text = ""
            txtHinNm1.Text = ""
            txtKikaku.Text = ""

            HdInput_On_Sur()

            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    ''売上単価の自動取得
    Private Sub HdInput_On_Sur()
        Dim strEM As String = ""
        Dim decSur As Decimal
        Dim decKin As Decimal
        Dim decGenkagaku As Decimal

        Dim intFindMode As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None

        ' txtSur.Value.Value throws when the quantity box is empty, and that ends in the message
        ' box below with nothing recalculated.
        Try
            '数量
            decSur = txtSur.Value.Value

            decKin = 0
            decGenkagaku = 0


            '3.0. D450_IF01：得意先別品売上単価取得APIを共通利用     2020/12/17

            Dim decSurTnk As Decimal = 0
            ' Only a price from the quantity-tiered table replaces the unit price. The amounts are
            ' then recomputed from the unit price shown, whatever the price source.
            If FK08.GetUriTnk(m_FK08UriTnkArg,
                           0, txtNounyuCd.Text, m_Hin.HIN_CD,
                           FKDef.genmTankaFl.parSur, txtSur.Value.Value, Decimal.Zero, decSurTnk, intFindMode, FKDef.genmKakerituYouhi.Need) = 0 Then
                If intFindMode = FK08.FK08GetUriTnk_SorceTable.SurTnk Then
                    '数量で単価取得が正常だったら
                    If txtTanka.Value.Value <> decSurTnk Then
                        '単価に数量単価を設定
                        txtTanka.Value = decSurTnk
                    End If
                End If
            End If

            ' The sales amount uses the customer's rounding flag, but the cost amount always uses
            ' UpDown. When no cost unit price is entered, txtGenZeioff keeps its old value.
            Call AutoCalc_Hd_Kin(decSur, txtTanka.Value.Value, txtKaisu.Value.Value, m_Toksk.KNG_HSU_FL, decKin)
            txtKin.Value = decKin

            If txtGentanka.Value.HasValue Then
                Call AutoCalc_Hd_Kin(decSur, txtGentanka.Value.Value, txtKaisu.Value.Value, FKDef.genmKngHsuFl.UpDown, decGenkagaku)
                txtGenZeioff.Value = decGenkagaku
            End If

            ' Tax, tax-exclusive amount and gross margin are then rederived from the new amount.
            HdInput_On_Kin()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The tax rate date is the contract date, or the slip date when the contract date is empty.
    ''' AutoCalc_LineZei splits the amount into tax-exclusive and tax parts using the contract's tax
    ''' processing flag and the customer's tax rounding. Gross margin is the tax-exclusive amount
    ''' minus the tax-exclusive cost.
    ''' </summary>
    Private Sub HdInput_On_Kin()
        Dim strEM As String = ""
        Dim intZeirit As Integer
        Dim decKin As Decimal
        Dim decGenZeioff As Decimal

        Dim decZeioff As Decimal
        Dim decZei As Decimal
        Dim intArariRitu As Integer

        Try

            decKin = txtKin.Value.Value
            decGenZeioff = txtGenZeioff.Value.Value

            If txtKykYmd.Text.Trim = "" Then
                intZeirit = GetZeiritu(txtDenYmd.Text)
            Else
                intZeirit = GetZeiritu(txtKykYmd.Text)
            End If

            AutoCalc_LineZei(decKin,
                             m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL,
                             intZeirit,
                             decZeioff, decZei)

            txtZeioff.Value = decZeioff
            txtZei.Value = decZei

            txtArari.Value = decZeioff - decGenZeioff   '粗利⇒税抜き売上-原価（税抜き）   2020/12/23

            ' The margin rate is a whole percent. For example, tax-exclusive 10000 and cost 7000
            ' give (3000 × 100 / 10000) = 30. A zero tax-exclusive amount gives 0 instead of
            ' dividing by zero.
            intArariRitu = 0
            If decZeioff <> 0 Then
                intArariRitu = CInt(Com07.COM07_RoundDecimal((decZeioff - decGenZeioff) * 100 / decZeioff, 0, Com07.Com07_RoundKbn.UpDown, False))
            End If
            SetNumericLabelText(lblArariRitu, intArariRitu)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>ヘッダ金額の自動計算</summary>
    Private Sub AutoCalc_Hd_Kin(ByVal PI_Sur As Decimal,
                            ByVal PI_Tanka As Decimal,
                            ByVal PI_Kaisu As Decimal,
                            ByVal PI_KngHsuFl As FKDef.genmKngHsuFl,
                            ByRef PO_Kin As Decimal)
        ' Any failure leaves decKin at 0, but PO_Kin is still assigned after the Finally, so the
        ' caller always receives a value and shows 0 after an error.
        Dim strEM As String = ""
        Dim blnOverflow As Boolean = False

        Dim decKin As Decimal = 0

        Try
            ' Only TeikiUri contracts multiply by the period count; every other type ignores
            ' PI_Kaisu. Example: 10 × 1500 × 12 periods = 180000 for TeikiUri, and 15000 otherwise.
            Select Case m_Target.KYK_URI_TYPE_FL
                Case FKDef.genmKykUriTypeFl.TeikiUri
                    decKin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka * PI_Kaisu, 0, PI_KngHsuFl, True)

                Case Else
                    decKin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, PI_KngHsuFl, True)

            End Select

            ' Results beyond eleven digits either way count as overflow, the same as an
            ' OverflowException from the Decimal multiply.
            If decKin < -99999999999D OrElse decKin > 99999999999D Then
                blnOverflow = True
            End If

        Catch ex As OverflowException
            blnOverflow = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name '           '共通ｸﾗｽでは汎用的にMyClass.NameとしたかったがVBのバグにより断念
        Finally
            ' On overflow the amount becomes 0 and the user is asked to re-enter quantity, unit
            ' price and, for advance billing, the period.
            If blnOverflow Then
                decKin = 0
                strEM = "金額の自動計算でオーバーフローしました。" & vbCrLf _
                      & "数量、単価、（前受請求の場合は期間も）を再入力して下さい。"
            End If
            If strEM <> "" Then MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        PO_Kin = decKin

    End Sub

End Class
End Namespace
