' Recomputes line amounts and footer totals on the detail grid of this form as cells are edited.
' Each detail line spans m_SpdInfo.DanSuu grid rows, and every cell is addressed as the line's
' first row plus a field's Dan offset, in that field's Retu column. An edit to unit cost or unit
' price is multiplied by the quantity, and the rounded result is written into the line's cost or
' sales cell. When the write flag comes back True, the cost or sales handler runs: it first fills
' the last line with the remainder against the header amounts (MaeSieq contract type only), then
' recomputes the totals. The AutoCalc helpers share one pattern: an out-of-range or overflowing
' result becomes 0 and a message box is shown, so callers always receive a value.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.SpdComm

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region " 定数 】"

    '==============================
    '   定数 】
    '==============================
#End Region

#Region " 型の定義 】 "

    '=================================================
    '取引先マスタ情報（定数参照用）
    '=================================================

    '=================================================
    '品目マスタ情報（定数参照用）
    '=================================================

    '=================================================
    '集計テーブル
    '=================================================
#End Region

#Region " スプレッドイベント関連 】 "


    '==========================================================================================
    '   機能：           原単価入力時の処理
    '   引数：           PI_FirstRow             (I)対象列
    '   備考：
    '==========================================================================================
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer)
        ' PI_FirstRow is the first grid row of the edited line, not a column. Example: quantity 3
        ' and unit cost 1,250 give a cost of 3,750 for YOTEI_GEN_ZEIOFF. If the product overflows,
        ' AutoCalc_Genka returns 0 and has already shown its own message.
        Const THIS_METHOD_NAME As String = "SpdInput_On_GenTanka"
        Dim WW_MsgId As String = ""      'メッセージID

        Dim WW_bFlag As Boolean = False
        Dim WW_GenTanka As Decimal
        Dim WW_Sur As Decimal
        Dim WW_Genka As Decimal

        Try
            '----------------------------
            '  原価の自動計算
            '----------------------------
            '原単価
            WW_GenTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_GENTANKA).Dan, m_SpdInfo.Fld(fldId.YOTEI_GENTANKA).Retu)

            '数量
            WW_Sur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_SUR).Dan, m_SpdInfo.Fld(fldId.YOTEI_SUR).Retu)

            '原価計算（数量 x 原単価）
            AutoCalc_Genka(WW_GenTanka, WW_Sur, m_Toksk.KNG_HSU_FL, WW_Genka)
            ' WW_bFlag starts False and is handed to SetCellValue_Decimal. The cost handler below
            ' runs only if WW_bFlag reads True once the write returns, so the remainder and the
            ' totals are refreshed only in that case.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Retu, WW_Genka, WW_bFlag)

            '個別値入力時処理（原価変更時）
            If WW_bFlag = True Then
                SpdInput_On_Genka(PI_FirstRow)
            End If


        Catch ex As Exception
            ' GetFrame(0) is the frame of this method itself, so the message is the exception text
            ' followed by the declaring type and this method's name. The Finally block shows it,
            ' and nothing is rethrown to the caller.
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
    '==========================================================================================
    '   機能：           単価入力時の処理
    '   引数：           PI_FirstRow             (I)対象列
    '   備考：
    '==========================================================================================
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer)
        Const THIS_METHOD_NAME As String = "SpdInput_On_Tanka"
        Dim WW_MsgId As String = ""      'メッセージID

        Dim WW_Tanka As Decimal
        Dim WW_Sur As Decimal
        Dim WW_Kin As Decimal
        Dim WW_bFlag As Boolean = False

        Try
            '----------------------------
            '  売上金額の自動計算
            '----------------------------
            '単価
            WW_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_TANKA).Dan, m_SpdInfo.Fld(fldId.YOTEI_TANKA).Retu)

            '数量
            WW_Sur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_SUR).Dan, m_SpdInfo.Fld(fldId.YOTEI_SUR).Retu)

            '金額計算（数量 x 単価）
            AutoCalc_Kin(WW_Tanka, WW_Sur, m_Toksk.KNG_HSU_FL, WW_Kin)
            ' This is the same flow as the unit-cost handler, on the sales side: quantity × unit
            ' price goes through AutoCalc_Kin into YOTEI_KIN. The sales handler follows only when
            ' WW_bFlag is True after the write.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.YOTEI_KIN).Dan, m_SpdInfo.Fld(fldId.YOTEI_KIN).Retu, WW_Kin, WW_bFlag)

            '個別値入力時処理（売上金額変更時）
            If WW_bFlag = True Then
                SpdInput_On_Kin(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name


        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
    '==========================================================================================
    '   機能：           原価入力時の処理
    '   引数：           PI_FirstRow             (I)対象列
    '   備考：
    '==========================================================================================
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer)
        Const THIS_METHOD_NAME As String = "SpdInput_On_Genka"
        Dim WW_MsgId As String = ""                                     'メッセージID

        ' The remainder must be written before RefreshTotal runs, so that the footer totals
        ' include the last line's new values. SpdSetLastKin＿MaeSeiq has no handler of its own, so
        ' its exceptions are caught here.
        Try
            '最終行に残りの原価をセット
            SpdSetLastKin＿MaeSeiq()

            '合計行列の再表示
            RefreshTotal()

        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub

    '----------------------------------------------------------
    '   機能：           売上金額入力時の処理
    '   引数：           PI_FirstRow             (I)対象列
    '   備考：
    '----------------------------------------------------------
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer)
        Const THIS_METHOD_NAME As String = "SpdInput_On_Kin"
        Dim WW_MsgId As String = ""                                     'メッセージID

        ' This body matches the cost handler. Both the sales and the cost remainders are
        ' recomputed whichever one changed, and then the totals are refreshed.
        Try
            '最終行に残りの売上金額をセット
            SpdSetLastKin＿MaeSeiq()

            '合計行列の再表示
            RefreshTotal()

        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Sub

    '----------------------------------------------------------
    '   機能：           原価 売上金額の残り
    '       　           （前請パターン用）
    '   引数：
    '----------------------------------------------------------
    Private Sub SpdSetLastKin＿MaeSeiq()
        'スプレッドとヘッダーの値を比較し売掛請求額を設定（前請の時）
        If m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then

            ' These are running sums over every line before the last. Lines ticked in DelChk or
            ' flagged STOP_FL are included, which differs from RefreshTotal.
            Dim WW_KIN_TOTAL As Decimal = 0         '売上金額の合計
            Dim WW_GEN_ZEIOFF_TOTAL As Decimal = 0  '原価の合計

            ' WW_I visits the first row of each line, stepping by DanSuu, and it covers every row
            ' including an entry line.
            For WW_I As Integer = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu

                Dim WW_ZEIOFF As Decimal
                Dim WW_ZEI As Decimal

                If WW_I = spd1_Main.RowCount - 1 Then
                    '最終行
                    '得意先請求額から、売上金額の合計額をマイナス
                    WW_ZEIOFF = txtKin.Value - WW_KIN_TOTAL
                    SpdComm.SetCellValue_Decimal(spd1_Main, WW_I + m_SpdInfo.Fld(fldId.YOTEI_KIN).Dan, m_SpdInfo.Fld(fldId.YOTEI_KIN).Retu, WW_ZEIOFF, True)
                    '原価から、原価の合計額をマイナス
                    WW_ZEI = txtGenZeioff.Value - WW_GEN_ZEIOFF_TOTAL
                    SpdComm.SetCellValue_Decimal(spd1_Main, WW_I + m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Retu, WW_ZEI, True)
                    ' The unit cost cell receives the same remaining cost as the cost cell; it is
                    ' not divided by the quantity.
                    SpdComm.SetCellValue_Decimal(spd1_Main, WW_I + m_SpdInfo.Fld(fldId.YOTEI_GENTANKA).Dan, m_SpdInfo.Fld(fldId.YOTEI_GENTANKA).Retu, WW_ZEI, True)
                Else
                    '最終行以外
                    WW_KIN_TOTAL = WW_KIN_TOTAL + SpdComm.GetCellValue_Decimal(spd1_Main, WW_I + m_SpdInfo.Fld(fldId.YOTEI_KIN).Dan, m_SpdInfo.Fld(fldId.YOTEI_KIN).Retu)
                    WW_GEN_ZEIOFF_TOTAL = WW_GEN_ZEIOFF_TOTAL + SpdComm.GetCellValue_Decimal(spd1_Main, WW_I + m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF).Retu)

                End If
            Next

        End If

    End Sub
    '----------------------------------------------------------
    '   機能：           スプレッドの制御処理（ある行のみ対象）
    '   引数：           PI_FirstRow             (I)対象行
    '   備考：
    '----------------------------------------------------------
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        Const THIS_METHOD_NAME As String = "SpdSetCellState_OneLine"
        Dim WW_MsgId As String = ""                                     'メッセージID

        Try
            Dim WW_State As Integer                                 '対象セルの状態フラグ

            ' With no rows there is nothing to address. Exit Sub still passes through Finally,
            ' which shows nothing because WW_MsgId is empty.
            If spd1_Main.RowCount = 0 Then
                Exit Sub
            End If

            With m_SpdInfo

                ' A non-zero URI_DATA_NO locks the whole line: every displayed field, plus the
                ' DelChk and STOP_FL cells. Zero applies the per-field rules in the Else branch.
                WW_State = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.URI_DATA_NO).Dan, .Fld(fldId.URI_DATA_NO).Retu)
                If WW_State <> 0 Then '対象が明細行の場合
                    '---------------------------------------
                    '全項目をロック(編集不可)
                    '---------------------------------------
                    For index As Integer = 0 To .FldCnt_Dsp - 1
                        ' The loop runs over field indices 0 to FldCnt_Dsp - 1, so only displayed
                        ' fields are touched.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(index).Dan, .Fld(index).Retu, False)
                    Next

                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True       '選択

                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.STOP_FL).Dan, .Fld(fldId.STOP_FL).Retu).Locked = True       '納品区分
                Else
                    ' Select Case True has only Case Else, so its body runs for every line that
                    ' reaches this branch. Unit price, unit cost and SOUKO_CD are editable only
                    ' for the TeikiUri contract type, and SOUKO_CD also needs m_Hin.ZAIKO_YOUHI =
                    ' 1. YOTEI_KIN is set twice, and the later call with True decides, so it ends
                    ' editable for every contract type.
                    Select Case True

                        Case Else
                            '通常明細

                            '数量
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_SUR).Dan, .Fld(fldId.YOTEI_SUR).Retu, True)

                            '基準単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_TANKA).Dan, .Fld(fldId.YOTEI_TANKA).Retu, (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri))

                            '基準金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_KIN).Dan, .Fld(fldId.YOTEI_KIN).Retu, (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri))

                            '金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_KIN).Dan, .Fld(fldId.YOTEI_KIN).Retu, True)

                            '原単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_GENTANKA).Dan, .Fld(fldId.YOTEI_GENTANKA).Retu, (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri))

                            '原価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, .Fld(fldId.YOTEI_GEN_ZEIOFF).Retu, True)

                            '残り原価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, _
                                                              ((m_Hin.ZAIKO_YOUHI = 1) AndAlso (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri)))

                            '用途
                            'ヘッダー説明に入力できるように修正
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)

                            '明細説明
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, True)

                            '請求区分
                            spd1_Main.Cells(PI_FirstRow + .Fld(fldId.STOP_FL).Dan, .Fld(fldId.STOP_FL).Retu).Locked = (m_Target.KYK_URI_TYPE_FL <> 0)
                            ' For STOP_FL, Locked is first set from whether KYK_URI_TYPE_FL is
                            ' non-zero, and this editable-state call, based on TeikiUri, follows
                            ' on the same cell. Keep that order when changing either step.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.STOP_FL).Dan, .Fld(fldId.STOP_FL).Retu, _
                                                          (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri))

                            '請求締め日
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.URI_DEN_NO).Dan, .Fld(fldId.URI_DEN_NO).Retu, False)
                    End Select


                End If  '明細行bottom
            End With

        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub

#End Region

#Region " 画面初期表示処理 】 "

    '----------------------------------------------------------------------
    '   機能：           明細の行番号の更新
    '   引数：
    '   備考：
    '----------------------------------------------------------------------
    Private Sub SpdReNumber()

        Const THIS_METHOD_NAME As String = "SpdReNumber"
        Dim WW_MsgId As String = ""

        Dim k As Integer
        Dim WW_ChkRow As Integer
        Dim WW_Sel As Boolean
        Dim WW_Js As Integer = 0

        Try
            ' k is the last row to number. When RowAdd is on, the trailing DanSuu rows form the
            ' entry line and are left out.
            k = spd1_Main.RowCount - 1
            '行追加の場合
            If m_GamenKyoka.RowAdd Then
                '追加行は除く
                k = k - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' The bound k - DanSuu + 1 is the first row of the last complete line. Example:
                ' DanSuu 2, RowCount 8 and RowAdd on give k = 5 and a bound of 4, so lines start
                ' at rows 0, 2 and 4.
                For I As Integer = 0 To k - .DanSuu + 1 Step .DanSuu
                    With .Fld(fldId.DelChk)
                        WW_Sel = SpdComm.GetCellValue_Boolean(spd1_Main, I + .Dan, .Retu)
                        ' Lines ticked in DelChk get a blank header and use no number, so the
                        ' other lines are numbered 1, 2, 3 without gaps.
                        If WW_Sel Then
                            spd1_Main.RowHeader.Cells(I, 0).Value = ""
                        Else
                            WW_Js = WW_Js + 1
                            ' The number goes into column 0 of the row header at the line's first
                            ' row only.
                            spd1_Main.RowHeader.Cells(I, 0).Value = WW_Js
                        End If
                    End With
                Next
            End With

        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

#End Region

#Region "集計処理"
    '===============================================
    'Name:           RefreshTotal
    'Discription:    未登録行を除いた行の
    '                売上金額、原価の合計を表示
    'Argument:       PI_FirstRow       (I)追加対象行
    'Return value:   0:正常、-100:桁あふれ
    '===============================================
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        Const THIS_METHOD_NAME As String = "RefreshTotal"
        Dim WW_MsgId As String = ""
        ' -255 remains the result only when an exception other than OverflowException is caught.
        ' Every other path ends with 0 or -100.
        Dim ret As Integer = -255

        Try
            '集計テーブルの初期化
            m_BdTotal.Initialize()

            Dim WW_end As Integer
            Dim WW_I As Integer

            '対象末尾行をセット
            WW_end = spd1_Main.RowCount - 1
            ' This uses the same exclusion of the entry line as SpdReNumber, so numbering and
            ' totals cover the same lines.
            If m_GamenKyoka.RowAdd Then
                '行追加の場合
                '追加行は除く
                WW_end = WW_end - m_SpdInfo.DanSuu
            End If

            Dim WW_Selected As Boolean                                  '選択行対象フラグ
            Dim WW_MeisaiKbn As Boolean                                 '明細区分フラグ
            Dim WW_GenkaValue As Decimal                                '原価金額
            Dim WW_KinValue As Decimal                                  '売上金額

            With m_SpdInfo

                ' WW_I takes the first row of each complete line, stepping by DanSuu.
                For WW_I = 0 To WW_end - .DanSuu + 1 Step .DanSuu

                    '選択行
                    WW_Selected = SpdComm.GetCellValue_Boolean(spd1_Main, WW_I + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    '明細区分
                    WW_MeisaiKbn = SpdComm.GetCellValue_Boolean(spd1_Main, WW_I + .Fld(fldId.STOP_FL).Dan, .Fld(fldId.STOP_FL).Retu)

                    '選択行，明細区分の行でなければ処理に入る
                    If WW_Selected = False And WW_MeisaiKbn = False Then
                        ' Only lines that are neither selected nor marked stopped (STOP_FL) are
                        ' counted.
                        WW_GenkaValue = SpdComm.GetCellValue_Decimal(spd1_Main, WW_I + .Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, .Fld(fldId.YOTEI_GEN_ZEIOFF).Retu)        '原価
                        WW_KinValue = SpdComm.GetCellValue_Decimal(spd1_Main, WW_I + .Fld(fldId.YOTEI_KIN).Dan, .Fld(fldId.YOTEI_KIN).Retu)    '売上金額

                        '行数，売上金額，原価へ加算
                        m_BdTotal.LineCnt = m_BdTotal.LineCnt + 1
                        ' The footer shows only the two sums. LineCnt is kept in m_BdTotal but is
                        ' not displayed here.
                        m_BdTotal.GEN_ZEIOFF = m_BdTotal.GEN_ZEIOFF + WW_GenkaValue
                        m_BdTotal.KIN = m_BdTotal.KIN + WW_KinValue
                    End If
                Next
            End With

            '集計データを入力値にセット
            With m_BdTotal

                ' The labels are set before the range check, so a total that fails the check is
                ' still displayed unless the refresh in Finally replaces it.
                SetNumericLabelText(lblSumKin, .KIN)
                SetNumericLabelText(lblSumGenka, .GEN_ZEIOFF)

            End With

            '--------------------------------
            '   ≪グリッド内容エラーチェック≫
            '--------------------------------
            Dim WW_bErrFlag As Boolean
            '＜売上金額、原価の桁数チェック＞

            WW_bErrFlag = True
            With m_BdTotal
                ' Both totals must lie within ±99,999,999,999. Example: a sales total of
                ' 100,000,000,000 sets ret to -100.
                If -99999999999D <= .GEN_ZEIOFF AndAlso .GEN_ZEIOFF <= 99999999999D _
                     AndAlso -99999999999D <= .KIN AndAlso .KIN <= 99999999999D _
                 Then
                    WW_bErrFlag = False
                End If
            End With

            If WW_bErrFlag Then
                ret = -100                                    '桁あふれ
            Else
                ret = 0
            End If

            ' Exit Try jumps straight to Finally, where the result code decides whether a message
            ' appears.
            Exit Try
        Catch ex As OverflowException
            ' A Decimal sum beyond the type's range throws OverflowException, which is treated as
            ' the same too-large result.
            ret = -100
            Exit Try
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name

        Finally
            '==================================
            '  例外MSG出力
            '==================================
            If ret = -100 Then
                ' This fixed text replaces WW_MsgId, which is empty on this path, because the
                ' overflow catch builds no message.
                WW_MsgId = "入力した数値が大きすぎます。"
                ' When a row is given, that line's four price and amount cells are zeroed and the
                ' totals are recomputed. The nested call uses the default -1, so it never zeroes
                ' or recurses again. Its return value is ignored, and this call still returns
                ' -100.
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal()
                End If
            End If
            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ret
    End Function
    '----------------------------------------------------------------------
    ' ゼロクリア
    '----------------------------------------------------------------------

    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        ' Sets all four price and amount cells of the line to 0, the same set that the cost and
        ' sales handlers derive from each other.
        With m_SpdInfo
            'ゼロクリア
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_TANKA).Dan, .Fld(fldId.YOTEI_TANKA).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_KIN).Dan, .Fld(fldId.YOTEI_KIN).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_GENTANKA).Dan, .Fld(fldId.YOTEI_GENTANKA).Retu, 0, False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.YOTEI_GEN_ZEIOFF).Dan, .Fld(fldId.YOTEI_GEN_ZEIOFF).Retu, 0, False)
        End With

    End Sub


    '----------------------------------------------------------------------
    ' 計算：数量
    '----------------------------------------------------------------------
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, ByVal PI_CaseSur As Decimal, ByRef PO_Sur As Decimal)
        Const THIS_METHOD_NAME As String = "AutoCalc_Sur"
        Dim WW_MsgId As String = ""

        Dim bOwerFlowFlg As Boolean = False                 'OwerFlowフラグ
        Dim WW_Sur As Decimal = 0                           '数量

        Try
            ' The two inputs are multiplied and rounded to FK01.gKetaSUR_SYOSU_CALC decimal
            ' places. Example: 12 × 50 = 600.
            WW_Sur = COM07_RoundDecimal(PI_IriSur * PI_CaseSur, FK01.gKetaSUR_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
            ' The allowed range is ±9,999,999. Outside it, or on OverflowException, Finally forces
            ' 0 and asks for re-entry.
            If -9999999D > WW_Sur OrElse 9999999D < WW_Sur Then
                bOwerFlowFlg = True
            End If

        Catch ex As OverflowException
            bOwerFlowFlg = True
            Exit Try
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
            ' Exit Try leaves WW_Sur unchanged. It is still 0 if the rounding call itself threw.
            Exit Try

        Finally

            'OwerFlow
            If bOwerFlowFlg = True Then
                WW_Sur = 0
                WW_MsgId = "数量の自動計算でオーバーフローしました。" & ControlChars.NewLine &
                           "入数、ケース数を再入力して下さい。"
            End If

            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' This is assigned after the Try block, so PO_Sur is set on every path: the computed
        ' value, or 0 after overflow or failure.
        PO_Sur = WW_Sur
    End Sub
    '----------------------------------------------------------------------
    ' 計算：原価
    '----------------------------------------------------------------------
    Private Sub AutoCalc_Genka(ByVal PI_GenTanka As Decimal, ByVal PI_Sur As Decimal, ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Genka As Decimal)
        Const THIS_METHOD_NAME As String = "AutoCalc_Genka"
        Dim WW_MsgId As String = ""

        Dim bOwerFlowFlg As Boolean = False                 'OwerFlowフラグ
        Dim WW_Genka As Decimal = 0                         '原価

        Try
            ' The product is rounded to 0 decimal places. Example: quantity 3 × unit cost 1,250 =
            ' 3,750.
            WW_Genka = COM07_RoundDecimal(PI_Sur * PI_GenTanka, 0, Com07_RoundKbn.UpDown, False)

            ' Example: 200,000 × 1,000,000 = 200,000,000,000 exceeds 99,999,999,999, so the cost
            ' becomes 0 and the message asks for quantity and unit cost again.
            If -99999999999D > WW_Genka OrElse 99999999999D < WW_Genka Then
                bOwerFlowFlg = True
            End If

        Catch ex As OverflowException
            bOwerFlowFlg = True
            Exit Try
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
            Exit Try

        Finally

            'OwerFlow
            If bOwerFlowFlg = True Then
                WW_Genka = 0
                WW_MsgId = "原価の自動計算でオーバーフローしました。" & ControlChars.NewLine &
                           "数量、原単価を再入力して下さい。"
            End If

            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' The output is always written, so the caller stores 0 into the cost cell after an
        ' overflow.
        PO_Genka = WW_Genka
    End Sub
    '----------------------------------------------------------------------
    ' 計算：行別消費税（内消費税を除く）・売上金額（消費税込み）
    '----------------------------------------------------------------------
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal,
                                 ByVal PI_TaxProcFl As FKDef.genmTaxProcFl,
                                 ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl,
                                 ByVal PI_Zeirit As Integer,
                                 ByRef PO_Zeioff As Decimal,
                                 ByRef PO_Zei As Decimal)

        Const THIS_METHOD_NAME As String = "AutoCalc_LineZei"
        Dim WW_MsgId As String = ""

        Dim bOwerFlowFlg As Boolean = False                 'OwerFlowフラグ
        Dim WW_Zei As Decimal = 0                           '消費税
        Dim WW_Zeioff As Decimal = 0                        '消費税除く

        Try
            ' DenUti goes to COM07_CalcZeiOff with Uti, and SeiqSoto, DenSoto and DenMeisaiSoto go
            ' with Soto, passing the rate and PI_TaxHsuFl. Any other mode treats the amount as
            ' tax-free: 1,000 gives Zeioff 1,000 and Zei 0.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti                             '内税
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, PI_TaxHsuFl, WW_Zeioff, WW_Zei)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto   '3:外請,4:外納,5:外納請求明細
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, PI_TaxHsuFl, WW_Zeioff, WW_Zei)
                Case Else
                    WW_Zeioff = PI_Kin
                    WW_Zei = 0
            End Select

            ' Both outputs are checked against ±99,999,999,999. If either fails, Finally zeroes
            ' both together, so the pair never comes back half-filled.
            If (-99999999999D > WW_Zei OrElse 99999999999D < WW_Zei) OrElse
               (-99999999999D > WW_Zeioff OrElse 99999999999D < WW_Zeioff) Then
                bOwerFlowFlg = True
            End If

        Catch ex As OverflowException
            bOwerFlowFlg = True
            Exit Try
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            WW_MsgId = ex.Message & vbNewLine & vbNewLine &
                stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                stFrame.GetMethod.Name
            Exit Try
        Finally
            'OwerFlow
            If bOwerFlowFlg = True Then
                WW_Zei = 0
                WW_Zeioff = 0
                WW_MsgId = "行別消費税の自動計算でオーバーフローしました。" & ControlChars.NewLine &
                           "数量、単価を再入力して下さい。"
            End If

            If WW_MsgId <> "" Then
                MessageBox.Show(WW_MsgId, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Both outputs are assigned after the Try block on every path, including after a message
        ' box has been shown.
        PO_Zei = WW_Zei
        PO_Zeioff = WW_Zeioff
    End Sub

#End Region

End Class
End Namespace
