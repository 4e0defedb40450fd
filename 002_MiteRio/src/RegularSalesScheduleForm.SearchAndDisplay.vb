' Builds and fills the sales plan schedule grid. SetSpdDefine prepares the sheets and registers
' the named cell styles that ShowData applies later. The search button runs this sequence:
' FncErrCheck, then an operation log entry, Init mode, a progress form in m_frmSyori,
' GetYoteiData, ShowData and finally Display mode. GetYoteiData copies the screen conditions into
' m_Joken and replaces the dataset m_ds, and ShowData reads both, so they must run in that order
' and only while m_frmSyori exists. The detail button opens a dialog and reruns the search when it
' returns OK. Functions return 0 on success and -255 otherwise, and each one shows its own errors
' in a message box.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Partial Public Class RegularSalesScheduleForm
    Inherits FRM_COM01_001

#Region "特有 定数定義"

    '明細スタイル

    '印字対象ワークシート名

    '定数
#End Region

#Region "特有 列挙型定義"
#End Region

#Region "特有 構造体定義"
#End Region

#Region "特有 変数定義"

    '特有 共通
#End Region

#Region "コントロール定義"
#End Region

#Region "スプレッド関連処理"
#Region "スプレッド初期設定"
    '--------------------------------------------------------------------------------
    '   機能：スプレッド初期設定関数
    '   引数：なし
    '   戻値：0=正常、0以外=異常
    '   備考：
    '--------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        ' Passed to each named-style helper below. The Finally block shows whatever text this
        ' holds, whether a helper left it there or the Catch wrote it.
        Dim WW_ERR_MES As String = ""             'スプレッド全体用エラーメッセージ
        Dim WW_RESULT As Integer                  'スプレッド編集関数戻り値

        ' Preset to failure so that every Exit Try below returns -255. Only reaching the end of
        ' the Try sets 0.
        SetSpdDefine = -255

        Try
            'TAB項目順序
            SalesPlanSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' Tabs stay visible on top, but ShowData hides every sheet except the one whose index
            ' matches the chosen print target.
            SalesPlanSpread.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SpdComm.SetFocusIndicator(SalesPlanSpread)     'フォーカスインジケータの表示設定
            SpdComm.ChangeInputmap(SalesPlanSpread)        'スプレッドのKeySendKeys用特殊キー登録

            'ワークシート共通設定
            For i As Integer = 0 To (SalesPlanSpread.Sheets.Count - 1)
                '列幅変更可
                SalesPlanSpread.Sheets(i).Columns.Default.Resizable = True

                ' Normal mode lets single cells become active, which the SetActiveCell and
                ' ShowActiveCell calls in the search and display code rely on.
                SalesPlanSpread.Sheets(i).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '左端の固定列の行選択カーソルを非表示
                SalesPlanSpread.Sheets(i).RowHeader.Visible = False
            Next i

            '名前付きスタイルの設定

            'テキストタイプ
            '左詰め
            WW_RESULT = SpdComm.AddNamedStyle_Text(SalesPlanSpread, C_STYLENAME_TEXT, WW_ERR_MES, 255, True, _
                                        FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                        FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Each style result is checked in turn. The first non-zero result skips the remaining
            ' styles and leaves the function at -255.
            If WW_RESULT <> 0 Then
                Exit Try
            End If

            '右詰め
            WW_RESULT = SpdComm.AddNamedStyle_Text(SalesPlanSpread, C_STYLENAME_TEXT_RIGHT, WW_ERR_MES, 255, True, _
                                        FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                        FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If WW_RESULT <> 0 Then
                Exit Try
            End If

            '中央揃え
            WW_RESULT = SpdComm.AddNamedStyle_Text(SalesPlanSpread, C_STYLENAME_TEXT_CENTER, WW_ERR_MES, 255, True, _
                                        FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                        FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If WW_RESULT <> 0 Then
                Exit Try
            End If

            '\表示の金額
            WW_RESULT = SpdComm.AddNamedStyle_Currency(SalesPlanSpread, C_STYLENAME_CURRENCY, 0, _
                                            -99999999999999, 99999999999999, True, WW_ERR_MES, _
                                            True, True, True, _
                                            FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                            FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                            FarPoint.Win.Spread.CellType.LeadingZero.No)
            ' The amount style uses zero decimal places and allows up to 14 integer digits in
            ' either direction. ShowData assigns it to columns 10 and 12.
            If WW_RESULT <> 0 Then
                Exit Try
            End If

            '数量
            WW_RESULT = SpdComm.AddNamedStyle_Currency(SalesPlanSpread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
                                            -9999999, 9999999, True, WW_ERR_MES, _
                                            True, True, True, _
                                            FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                            FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                            FarPoint.Win.Spread.CellType.LeadingZero.No)
            ' The quantity style takes its decimal places from FK01.gKetaSUR_SYOSU_DISP and allows
            ' up to 7 integer digits. ShowData uses it for column 8.
            If WW_RESULT <> 0 Then
                Exit Try
            End If

            '単価
            WW_RESULT = SpdComm.AddNamedStyle_Currency(SalesPlanSpread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
                                            -999999999, 999999999, True, WW_ERR_MES, _
                                            True, True, True, _
                                            FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                            FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                            FarPoint.Win.Spread.CellType.LeadingZero.No)
            ' The unit price style takes its decimal places from FK01.gKetaTANKA_SYOSU_DISP and
            ' allows up to 9 integer digits. ShowData uses it for columns 9 and 11.
            If WW_RESULT <> 0 Then
                Exit Try
            End If
            ' Reached only when all six named styles were registered without error.
            SetSpdDefine = 0
        Catch ex As Exception
            ' Builds the message from the exception text plus the type and method names taken from
            ' a new StackFrame. The Finally block then displays it.
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WW_ERR_MES <> "" Then
                ' C_XLS_SHEET_NM is the caption for every message box in this file.
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region
#End Region

#Region "フォーム操作関連処理"
#Region "各種前処理関数(フォーム毎に宣言)"
#Region "前処理共通関数"
    '--------------------------------------------------------------------------------
    '   機能：入力カスタムコントロールのドロップダウンリストの状態を返す関数
    '   引数：オブジェクトを与える
    '   戻値：ドロップダウンリストが表示中ならTRUE、それ以外ならFALSEを返す
    '   備考：引数を見て、オブジェクトの種類を判別し、それぞれのコントロールごとに
    '       　ドロップダウンリスト表示中かを返す
    '--------------------------------------------------------------------------------
    Private Function GetCustomControlIsDroppedDown(ByVal sender As System.Object) As Boolean

        ' False is the default result. It is what the function returns for a null sender and for
        ' any control type not listed below.
        GetCustomControlIsDroppedDown = False

        ' A null sender has no type to inspect, so the function returns False at once.
        If sender Is Nothing Then
            Exit Function
        End If

        '引数がどのコントロールであるかに応じて、ドロップダウン状態を取得
        Select Case sender.GetType().Name

            'カスタムテキストボックス
            Case "Ctl_GcColorText"
                ' Matching uses the exact runtime type name. A class derived from one of these
                ' controls therefore has a different Name, falls to Case Else and reports False.
                With CType(sender, Ctl_GcColorText)
                    If .DroppedDown Then
                        GetCustomControlIsDroppedDown = True
                    End If
                End With
                '日付コントロール
            Case "Ctl_GcColorDate"
                With CType(sender, Ctl_GcColorDate)
                    If .DroppedDown Then
                        GetCustomControlIsDroppedDown = True
                    End If
                End With
                '数字コントロール
            Case "Ctl_GcColorNum"
                With CType(sender, Ctl_GcColorNum)
                    If .DroppedDown Then
                        GetCustomControlIsDroppedDown = True
                    End If
                End With
                'コンボボックスコントロール
            Case "Ctl_GcColorCombo"
                With CType(sender, Ctl_GcColorCombo)
                    If .DroppedDown Then
                        GetCustomControlIsDroppedDown = True
                    End If
                End With
            ' Any other control is treated as having no open drop-down.
            Case Else

        End Select

    End Function

#End Region
#End Region

#Region "各種押下処理(フォーム毎に宣言)"
    '--------------------------------------------------------------------------------
    '   機能：照会ボタン押下処理関数
    '   引数：sender : コントロール
    '       ：e : イベント
    '   戻値：なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        ' Stays empty unless the Catch fills it. The Finally block shows it only when it has text.
        Dim WW_ERR_MES As String = ""             'エラーメッセージ
        Dim wDetailForm As SalesPlanDetailForm = Nothing

        Try
            '前処理
            wDetailForm = New SalesPlanDetailForm

            ' Only an OK result from the detail dialog leads to the search being rerun with the
            ' conditions currently on screen. Any other result exits, and Finally still disposes
            ' the dialog.
            If wDetailForm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            '一覧に反映
            Call btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
            ' Restores the enabled state and the normal cursor so the form stays usable after an
            ' exception.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Disposal happens in Finally, so the dialog is released on the early Exit Sub path as
            ' well as after the refresh or an error.
            If wDetailForm IsNot Nothing Then
                wDetailForm.Dispose()
                wDetailForm = Nothing
            End If
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    '   機能：検索ボタン押下処理関数
    '   引数：sender : コントロール
    '       ：e : イベント
    '   戻値：なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Holds the zero-row, cancel or exception text. The Finally block shows it once.
        Dim WW_ERR_MES As String = ""   'エラーメッセージ

        Try
            '前処理
            Me.Enabled = False
            ' The form stays disabled with a wait cursor for the whole search. The Finally block
            ' re-enables it on every path.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message and re-enabled the form, so
                ' WW_ERR_MES stays empty here and no second box appears.
                Exit Try
            End If

            'ログ書き込み
            Call FK01.FK01_WriteOpeLog("集計", "予定年月: " & txtUriYmFr.Text & _
                                                                                      " ～ " & txtUriYmTo.Text & _
                                                        ", 得意先コード: " & txtTokskCd.Text & _
                                                        ", 商品コード: " & txtHinCd.Text)

            'データ見えない
            SalesPlanSpread.Visible = False
            ' The grid is hidden while it is rebuilt. Init mode shows pnl1 and puts F5 to F11 out
            ' of use until Display mode runs.
            SubChangeMode(MyMode.Init)

            '処理中画面の表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The progress form is created with two stage labels. It must exist before
            ' GetYoteiData and ShowData run, because both call SetBarValue and CountUp on
            ' m_frmSyori.
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetYoteiData() < 0 Then
                ' GetYoteiData shows its own errors and returns a negative value, so this path
                ' only leaves the Try.
                Exit Try
            End If
            ' With no rows, the message is set and the grid stays hidden. The Finally block closes
            ' the progress form and shows the message.
            If m_ds.Tables(0).Rows.Count = 0 Then
                WW_ERR_MES = "集計結果は０件でした。"
                Exit Try
            End If

            '一覧表示
            If ShowData() < 0 Then
                ' ShowData reports its own errors, including a cancel during row filling.
                Exit Try
            End If

            'データ再び見える
            SalesPlanSpread.Visible = True

            '後処理
            m_frmSyori.CountUp(1)
            ' DoEvents lets the progress window process a pending click so that CancelClicked can
            ' change before it is read.
            System.Windows.Forms.Application.DoEvents()
            If (m_frmSyori.CancelClicked = True) Then
                WW_ERR_MES = "処理を中止しました。"
                Exit Try
            End If

            ' Activating column 1 with top/left alignment scrolls the grid to its top-left corner.
            ' Moving back to cell (0, 0) with Nearest then keeps that view while setting the
            ' starting cell.
            SalesPlanSpread.ActiveSheet.SetActiveCell(0, 1)
            SalesPlanSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            SalesPlanSpread.ActiveSheet.SetActiveCell(0, 0)
            SalesPlanSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Passes this form's handle to FK01_FncToTopGamen before the progress form closes. The
            ' Finally block repeats the call with an empty message on paths that leave m_frmSyori
            ' open.
            Call FK01.FK01_FncToTopGamen(Me.Handle, WW_ERR_MES)

            m_frmSyori.Close()
            ' Clearing the reference here stops the Finally block from closing the progress form a
            ' second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Display mode puts F10 and F11 into use and moves focus to the grid.
            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            ' The close is wrapped in its own Try so that a failure here cannot skip re-enabling
            ' the form or showing the message.
            Try
                If m_frmSyori IsNot Nothing Then
                    ' Reached on every early exit taken while the progress form was still open,
                    ' such as zero rows, cancel or an exception.
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'do nothing
            End Try

            ' Runs on every path, including the FncErrCheck failure, which never created a
            ' progress form.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' This is the single place where the search's own messages are shown: zero rows, user
            ' cancel, or exception text.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "特有 処理"
    '--------------------------------------------------------------------------------
    '   機能：エラーチェック処理
    '   引数：なし
    '   戻値：0=正常、0以外=異常
    '   備考：
    '--------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Filled either by a range check or by the Catch. The error label clears it after showing
        ' it, so Finally does not show it again.
        Dim WW_ERR_MES As String = "" 'エラーメッセージ

        ' Stays -255 whenever the error label or the Catch is reached. Only the Return 0 below
        ' gives success.
        FncErrCheck = -255

        Try
            ' A range is checked only when both ends are non-blank. A one-sided or empty range
            ' always passes.
            If (Trim(txtUriYmFr.Text) <> "" And Trim(txtUriYmTo.Text) <> "") Then
                ' The values are compared as text, character by character. For example, "202412" >
                ' "202501" is False because '1' sorts before '2' at the fourth character, so that
                ' range passes.
                If txtUriYmFr.Text > txtUriYmTo.Text Then
                    Me.ActiveControl = txtUriYmFr
                    WW_ERR_MES = "予定年月の範囲指定が不正です"
                    ' Both range checks jump to one shared error block, which moves focus to the
                    ' offending field first.
                    GoTo ErrPosition_And_Exit
                End If
            End If

            If (Trim(ContractNoFromBox.Text) <> "" And Trim(ContractNoToBox.Text) <> "") Then
                ' Contract numbers are also compared as text. For example, "9" > "10" is True
                ' because '9' sorts after '1', so that pair is rejected as an invalid range.
                If ContractNoFromBox.Text > ContractNoToBox.Text Then
                    Me.ActiveControl = ContractNoFromBox
                    WW_ERR_MES = "契約Noの範囲指定が不正です"
                    GoTo ErrPosition_And_Exit
                End If
            End If

            ' Returning inside the Try still runs Finally, but WW_ERR_MES is empty there, so
            ' nothing is shown.
            Return 0

' The form is re-enabled here because the search button disabled it before calling this check.
' After the message is shown, the function exits with -255.
ErrPosition_And_Exit:
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the text prevents the Finally block from showing the same message twice.
            WW_ERR_MES = ""
            Exit Function
        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '--------------------------------------------------------------------------------
    '   機能：データ取得処理
    '   引数：なし
    '   戻値：0=正常、0以外=異常
    '   備考：データセット m_ds を返す
    '--------------------------------------------------------------------------------
    Private Function GetYoteiData() As Integer
        ' Receives any text GetData leaves in it, plus the cancel and exception messages. Finally
        ' shows it once.
        Dim WW_ERR_MES As String = "" 'エラーメッセージ

        ' Every exit other than Return 0 leaves -255, which the search button treats as failure.
        GetYoteiData = -255

        Try
            ' The combo's SelectedIndex is cast straight to PrintTarget. ShowData uses the same
            ' value as a sheet index, so the combo order, the enum values and the sheet order must
            ' all line up.
            m_Joken.Tyohyo = CType(PrintTargetComboBox.SelectedIndex, SalesPlanData.PrintTarget)         '帳票種類
            m_Joken.UriYmFr = Trim(txtUriYmFr.Text)         '売上年月FROM
            m_Joken.UriYmTo = Trim(txtUriYmTo.Text)         '売上年月TO
            m_Joken.TokskCd = Trim(txtTokskCd.Text)         '得意先コード
            m_Joken.HinCd = Trim(txtHinCd.Text)             '商品コード
            ' The contract numbers are stored as typed, without Trim, unlike the fields above.
            m_Joken.KykNoFr = ContractNoFromBox.Text    '契約NoFROM
            m_Joken.KykNoTo = ContractNoToBox.Text    '契約NoTO

            ' The business office code comes from the selected item's Tag. If nothing is selected,
            ' SelectedItem is Nothing, and the exception is caught and shown below.
            m_Joken.DenJigyouCd = CStr(BusinessComboBox.SelectedItem.Tag) '営業所
            m_Joken.DenTanCd = txtTanCd.Text        '営業担当者コード

            m_frmSyori.SetBarValue(1, 0, 0)

            ' Each search disposes of the previous dataset and builds a new one, so m_ds only ever
            ' holds the latest result.
            If (m_ds IsNot Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()

            ' A negative result from GetData ends the function at -255 and shows any message it
            ' placed in WW_ERR_MES.
            If GetData(m_ds, WW_ERR_MES) < 0 Then
                Exit Try
            End If

            ' Advances the first progress stage, then polls the cancel button before reporting
            ' success.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                WW_ERR_MES = "処理を中止しました。"
                Exit Try
            End If

            ' On success, m_ds holds the query result and m_Joken holds the conditions that
            ' ShowData reads.
            Return 0

        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '--------------------------------------------------------------------------------
    '   機能：一覧表示処理
    '   引数：なし
    '   戻値：0=正常、0以外=異常
    '   備考：データセット m_ds の内容を一覧に表示する
    '--------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        ' Holds the cancel or exception text. Finally shows it once.
        Dim WW_ERR_MES As String = "" 'エラーメッセージ

        ShowData = -255

        Try
            Dim wTable As DataTable = m_ds.Tables(0)
            ' The bar maximum equals the row count, and the loop below calls CountUp(1) once per
            ' row.
            m_frmSyori.SetBarValue(wTable.Rows.Count, 0, 0)

            'シートの表示/非表示
            For i As Integer = 0 To (SalesPlanSpread.Sheets.Count - 1)
                ' Only the sheet whose index equals the print target stays visible and becomes
                ' active. All other sheets are hidden.
                If i = CInt(m_Joken.Tyohyo) Then
                    SalesPlanSpread.Sheets(i).Visible = True
                    SalesPlanSpread.ActiveSheetIndex = i
                Else
                    SalesPlanSpread.Sheets(i).Visible = False
                End If
            Next

            '一覧表の項目位置（列位置）
            Dim wColNo_URI_YMD As Integer           '売上年月
            Dim wColNo_KYK_NO As Integer            '契約No
            Dim wColNo_TOKSK_CD As Integer          '得意先コード
            Dim wColNo_TOKSK_RM As Integer          '得意先名
            Dim wColNo_HIN_CD As Integer            '商品コード
            Dim wColNo_HIN_NM1 As Integer           '商品名
            Dim wColNo_KIKAKU As Integer            '規格

            ' Key columns are numbered from 1 upward, leaving column 0 for the hidden data number.
            ' For example, KykNoUriYmd gives contract No 1, date 2, customer code 3, name 4, item
            ' code 5, item name 6 and spec 7. HinUriYmd starts with item code 1, item name 2 and
            ' spec 3. Columns 8 onward are the same for every target.
            Dim wColCNT As Integer = 0
            Select Case m_Joken.Tyohyo
                Case PrintTarget.KykNoUriYmd
                    wColCNT += 1
                    wColNo_KYK_NO = 0 + wColCNT
                    wColCNT += 1
                    wColNo_URI_YMD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_RM = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_NM1 = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KIKAKU = 0 + wColCNT
                Case PrintTarget.TokskUriYmd
                    wColCNT += 1
                    wColNo_TOKSK_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_RM = 0 + wColCNT
                    wColCNT += 1
                    wColNo_URI_YMD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KYK_NO = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_NM1 = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KIKAKU = 0 + wColCNT
                Case PrintTarget.HinUriYmd
                    wColCNT += 1
                    wColNo_HIN_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_NM1 = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KIKAKU = 0 + wColCNT
                    wColCNT += 1
                    wColNo_URI_YMD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KYK_NO = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_RM = 0 + wColCNT
                ' Any other print target puts the date first, followed by the contract No,
                ' customer and item columns.
                Case Else
                    wColCNT += 1
                    wColNo_URI_YMD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KYK_NO = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_TOKSK_RM = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_CD = 0 + wColCNT
                    wColCNT += 1
                    wColNo_HIN_NM1 = 0 + wColCNT
                    wColCNT += 1
                    wColNo_KIKAKU = 0 + wColCNT
            End Select

            'アクティブシート
            SalesPlanSpread.ActiveSheetIndex = CInt(m_Joken.Tyohyo)

            ' The layout computed above is applied to the active sheet, which is the one just
            ' selected for the print target.
            With SalesPlanSpread.ActiveSheet
                '列の設定
                .Columns(0).Visible = False

                '行数の設定
                .RowCount = 0
                ' Setting RowCount to 0 first removes the rows of a previous search, so no old
                ' values remain before the new row count is set.
                .RowCount = wTable.Rows.Count

                '見出し文字の設定
                .Columns(wColNo_KIKAKU).Label = gstrKIKAKU_TITLE

                'スタイル設定
                .Columns(0, .Columns.Count - 1).StyleName = C_STYLENAME_TEXT

                ' Every column first gets left-aligned text, then specific columns are overridden.
                ' C_DSN_COLS holds the sales slip number, which is kept for the reference screen.
                .Columns(wColNo_KYK_NO).StyleName = C_STYLENAME_TEXT_RIGHT
                .Columns(C_DSN_COLS).StyleName = C_STYLENAME_TEXT_RIGHT '参照画面表示用
                ' Column 14 is centered because it holds only a stop mark or nothing.
                .Columns(14).StyleName = C_STYLENAME_TEXT_CENTER

                ' Column 8 holds quantities, and columns 9 and 11 hold unit prices, using the
                ' styles registered in SetSpdDefine.
                .Columns(8).StyleName = C_STYLENAME_SUR
                .Columns(9).StyleName = C_STYLENAME_TANKA
                .Columns(11).StyleName = C_STYLENAME_TANKA

                ' Columns 10 and 12 hold amounts with zero decimal places.
                .Columns(10).StyleName = C_STYLENAME_CURRENCY
                .Columns(12).StyleName = C_STYLENAME_CURRENCY

                '表示内容
                Dim sCNT As Integer = 0
                ' sCNT advances once per data row, so each grid row matches its source row one to
                ' one.
                For i As Integer = 0 To wTable.Rows.Count - 1
                    Dim dr As DataRow = wTable.Rows(i)

                    ' A GOKEI_ROW value of 1 marks a total row. Every other value is filled as a
                    ' detail row.
                    If CInt(dr("GOKEI_ROW")) <> 1 Then
                        ' The data number goes in column 0, which is hidden, so the row can be
                        ' identified later.
                        .Cells(sCNT, 0).Text = CStr(dr("DATA_NO"))

                        ' The date string passes through Com06_DayFmt before display.
                        .Cells(sCNT, wColNo_URI_YMD).Text = Com06_DayFmt(CStr(dr("URI_YMD")))
                        .Cells(sCNT, wColNo_KYK_NO).Text = CStr(dr("KYK_NO"))
                        .Cells(sCNT, wColNo_TOKSK_CD).Text = CStr(dr("TOKSK_CD"))
                        .Cells(sCNT, wColNo_TOKSK_RM).Text = CStr(dr("TOKSK_RM"))
                        .Cells(sCNT, wColNo_HIN_CD).Text = CStr(dr("HIN_CD"))
                        .Cells(sCNT, wColNo_HIN_NM1).Text = CStr(dr("HIN_NM1"))
                        .Cells(sCNT, wColNo_KIKAKU).Text = CStr(dr("KIKAKU"))

                        .Cells(sCNT, 8).Value = CDec(dr("YOTEI_SUR"))
                        .Cells(sCNT, 9).Value = CDec(dr("YOTEI_TANKA"))
                        .Cells(sCNT, 10).Value = CDec(dr("YOTEI_KIN"))
                        .Cells(sCNT, 11).Value = CDec(dr("YOTEI_GENTANKA"))
                        .Cells(sCNT, 12).Value = CDec(dr("YOTEI_GEN_ZEIOFF"))

                        .Cells(sCNT, 13).Value = CStr(dr("BIKOU"))
                        ' A STOP_FL of 0 shows blank. Any other value shows the ■ mark.
                        .Cells(sCNT, 14).Value = If(CInt(dr("STOP_FL")) = 0, "", "■")

                        ' Stores the sales slip number in C_DSN_COLS for the reference screen.
                        .Cells(sCNT, C_DSN_COLS).Value = CStr(dr("URI_DEN_NO"))
                    Else
                        '合計行
                        .Cells(sCNT, 6).Text = CStr(dr("HIN_NM1"))

                        ' Total rows fill the item name in the fixed column 6 and only the
                        ' quantity and the columns 10 and 12 totals. The unit price columns stay
                        ' empty.
                        .Cells(sCNT, 8).Value = CDec(dr("YOTEI_SUR"))
                        .Cells(sCNT, 10).Value = CDec(dr("YOTEI_KIN"))
                        .Cells(sCNT, 12).Value = CDec(dr("YOTEI_GEN_ZEIOFF"))
                    End If
                    ' Progress advances and the cancel button is checked after every row.
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If (m_frmSyori.CancelClicked = True) Then
                        WW_ERR_MES = "処理を中止しました。"
                        ' On cancel, ShowData returns -255 and the rows already written stay in
                        ' the grid.
                        Exit Try
                    End If

                    sCNT += 1
                Next

                '合計行を固定
                .FrozenTrailingRowCount = 1  '固定行数

                '合計行の色を設定
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                ' The total colors go on the last grid row, which is also the row frozen at the
                ' bottom. This matches the total row only when the data ends with one.
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
            End With

            '前に戻る
            SalesPlanSpread.ActiveSheet.SetActiveCell(0, SalesPlanSpread.ActiveSheet.FrozenColumnCount)
            ' Activating the first unfrozen column with top/left alignment scrolls to the
            ' top-left. Reactivating cell (0, 0) with Nearest then sets the starting cell without
            ' moving the view.
            SalesPlanSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            SalesPlanSpread.ActiveSheet.SetActiveCell(0, 0)
            SalesPlanSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Display mode is set here, and the search button sets it again after closing the
            ' progress form.
            SubChangeMode(MyMode.Display)

            ' Reached only when every row was written without a cancel or an exception.
            Return 0
        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '--------------------------------------------------------------------------------
    '   機能：各モード別オブジェクト状態設定関数
    '   引数：PI_Mode : 設定するモード
    '   戻値：なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Only the Case Else branch or the Catch fills this message.
        Dim WW_ERR_MES As String = "" 'エラーメッセージ

        Try
            ' Each mode sets pnl1 and the F5 to F11 buttons as a complete set, so the order of
            ' earlier calls does not matter.
            Select Case PI_Mode
                'エラーの場合
                Case MyMode.InitErr
                    ' The error state hides pnl1 and puts every function key from F5 to F11 out of
                    ' use.
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                'Allクリア
                Case MyMode.Init
                    ' The clear state shows pnl1 but still keeps every function key from F5 to F11
                    ' out of use.
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                '表示
                Case MyMode.Display
                    ' Display mode puts only F10 and F11 into use. It also shows the grid and
                    ' gives it focus.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    'スプレッドを表示
                    SalesPlanSpread.Visible = True
                    Me.ActiveControl = SalesPlanSpread

                ' An unlisted mode produces an error message that includes its numeric value.
                Case Else
                    WW_ERR_MES = "入力パラメータが不正です。" & vbCrLf & _
                                     "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode records the requested mode even when the Case Else branch reported it as
            ' invalid.
            m_mode = PI_Mode

        Catch ex As Exception
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#End Region

End Class
