' Turns the form's header controls and multi-line detail grid into a new record state and submits
' an insert, update or delete to a background worker. It also works out a detail amount from
' quantity and unit price. The insert and update paths run the same steps in order: read the grid
' into m_KykNew.Bd, run ErrCheck_2, copy the header into m_KykNew, then build the DB list with
' UpdateBdList. Billing-confirmation and closing-boundary checks follow, and the user confirms any
' warnings. The last step configures m_BgKousin and starts bgwKousin. Any failure or cancel
' instead fills m_BgKousin with an error result and calls SubAfterKousinBtn synchronously, so each
' run ends through exactly one of those two routes.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.CalcEngine
Imports GrapeCity.Win.Editors 'ComboBoxが使えるように追加 2023/12/12

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

    '### 2022/10/22 TBCテキスト対応（関連するメソッドすべて）処理共通なので不要 ##############################
    '### 2022/08/08 請求確定チェック・請求締日区切りチェック対応 ##############################
#Region "定数・変数定義"

    '画面夫々の定数定義------------------------------------------------

    '画面夫々の共通構造体・共通変数定義---------------------------------

    '画面夫々の固有構造体・固有変数定義---------------------------------

#End Region

#Region "コントロール定義"

#End Region

#Region "明細内更新処理"

    '###########################################################################
    '機能：金額の自動計算処理
    '　　　※ValueChangedイベントに連動して更新
    '　　　　ただし金額変更OKの場合は除く
    '引数：PI_Sur     ：[IN]  数量
    '　　　PI_Tanka   ：[IN]  単価
    '　　　PI_KngHsuFl：[IN]  売上得意先の金額端数処理区分
    '　　　PO_Kin     ：[OUT] 金額
    '戻値：なし
    '備考：
    '###########################################################################
    Private Sub AutoCalc_Kin(ByVal PI_Sur As Decimal _
                           , ByVal PI_Tanka As Decimal _
                           , ByVal PI_KngHsuFl As FKDef.genmKngHsuFl _
                           , ByRef PO_Kin As Decimal)

        ' wMsg collects either the exception text or the overflow message, and the Finally block
        ' shows it once.
        Dim wMsg As String = ""
        Dim wOverFlw_Flg As Boolean = False

        ' Cleared before the calculation so that an exception thrown inside the rounding call
        ' leaves the amount at zero.
        PO_Kin = 0D
        Try

            ' Rounds quantity times price to zero decimals using the customer's rounding class,
            ' which CType converts to the rounding-kind enum by its underlying value. Example: 3 ×
            ' 333.5 = 1000.5 becomes a whole amount according to that mode.
            PO_Kin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0D _
                                                        , CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)

            'データ型はデシマル(28桁精度)ですが、
            '画面及びDBで扱える範囲が限られているため、
            'Convertの結果がこの範囲を超えた場合は、エラーとする。
            If -99999999999D > PO_Kin OrElse
                                 99999999999D < PO_Kin Then
                ' The limit allows eleven integer digits. Example: 200000 × 600000 =
                ' 120,000,000,000 is above 99,999,999,999, so it is flagged.
                wOverFlw_Flg = True
            End If
        Catch oex As OverflowException
            ' A Decimal product past its 28-digit range throws here and is handled exactly like an
            ' out-of-range result.
            wOverFlw_Flg = True
        Catch ex As Exception
            ' Frame 0 of a StackTrace(0) is this method, so the message ends with the class and
            ' method name.
            Dim objSTrace As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name
        Finally
            ' On overflow the amount is forced back to 0 even if a rounded value was already
            ' computed, so the caller never receives an out-of-range amount.
            If wOverFlw_Flg = True Then
                PO_Kin = 0D
                wMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf _
                        & "数量、単価を再入力して下さい。"

            End If

            ' The caller learns of failure only through this box. PO_Kin is 0 in every failing
            ' case, which looks the same as a genuine zero amount.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME _
                                     , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "更新ボタンクリック処理"

    '###########################################################################
    '機能：データ登録処理
    '引数：なし
    '戻値：なし
    '備考：
    '###########################################################################
    Private Sub SubDataInsert()

        Dim wMsg As String = ""
        Dim wRtn As Integer
        Dim wAddMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim FocusRow As Integer = -1
        Dim FocusCol As Integer = -1
        ' Becomes True only after the worker has started. Finally uses it to decide whether this
        ' method must report an error result itself.
        Dim wBackGroundFlg As Boolean = False

        Try

            ' Must run before ReadSpdToList so that a cell still in edit mode is written back into
            ' the grid before it is read.
            CellUpdateFromEditor(btnF5) 'Ctl_ColorCheckの場合、クリックせずにButtonアクセスした時値が取れないため

            '非同期処理設定
            Me.Enabled = False

            'オペレーションログ書込
            FK01_WriteOpeLog("追加", "得意先コード: " & txtTokskCd.Text &
                             ", 契約日: " & txtKykYmd.Text.Trim)

            'SPREADをリストに読込
            wRtn = ReadSpdToList(wMsg)
            ' Each step returns 0 on success and leaves its message in wMsg. Exit Try jumps to
            ' Finally, which reports wMsg as an error.
            If wRtn <> 0 Then
                Exit Try
            End If

            '入力項目エラーチェック
            wRtn = ErrCheck_2(FocusCtl, FocusRow, FocusCol, wMsg)
            ' ErrCheck_2 also supplies the control, row and column at fault; these are passed
            ' through m_BgKousin so the error handling can place the cursor.
            If wRtn <> 0 Then
                Exit Try
            End If

            'ヘッダーコントロールの値を構造体に書込
            wRtn = ReadHdControlsToStruct(wMsg)
            ' The header is copied into m_KykNew only after the grid rows have been read and
            ' checked.
            If wRtn <> 0 Then
                Exit Try
            End If

            'DB更新用リストの作成
            wRtn = UpdateBdList(wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            ' Cleared so the billing checks start from an empty message; anything they append is
            ' what gets reported.
            wMsg = ""

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== START =========

            '同期処理(引数指定時に請求確定済かどうかのビットを立てる)
            wRtn = Check_SeiqKakutei(txtSimeYmd.Text.Trim, wMsg)
            ' A negative return means the check itself failed and its text is already in wMsg. A
            ' return of 100 means the closing date is already confirmed, and the formatted date
            ' plus a refusal is appended.
            If wRtn < 0 Then
                Exit Try
            ElseIf wRtn = 100 Then
                wMsg &= Com06.Com06_DayFmt(txtSimeYmd.Text.Trim) _
                    & "の請求確定済みのため、登録できません。"
                Exit Try
            End If

            ' For an insert, the boundary check uses the closing date on screen. It may place a
            ' warning in wAddMsg without failing, and that warning is confirmed below.
            wRtn = Check_SeiqSime(txtSimeYmd.Text, wAddMsg, wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            ' The default button is No, so pressing Enter cancels. Declining jumps to Finally,
            ' which reports the run as an error result carrying whatever wMsg holds.
            If wAddMsg <> "" Then
                If MessageBox.Show(wAddMsg & "この内容で登録しますか？" _
                                   , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                   , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Else
                    Exit Try
                End If
            End If

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== END =========

            '更新依頼設定
            With m_BgKousin
                ' Initialize clears the previous run's request before the task type and a
                ' maintenance timestamp are set. The timestamp comes from the server via
                ' GetSvrTime rather than the local clock.
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync throws if the worker is still busy. That exception lands in Catch
            ' with the flag still False, so it is reported as an error.
            bgwKousin.RunWorkerAsync()
            ' Set only after the start succeeded. From here Finally does nothing and this method
            ' no longer reports the outcome.
            wBackGroundFlg = True

        Catch ex As Exception
            Dim objSTrace As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name

        Finally
            ' Every early exit, declined dialog or exception ends here: m_BgKousin is rebuilt as
            ' an error result with the message and focus target, and SubAfterKousinBtn is called
            ' directly.
            If wBackGroundFlg = False Then

                '同期処理終了
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = wMsg
                    .FocusRow = FocusRow
                    .FocusCol = FocusCol
                    .FocusCtl = FocusCtl
                End With
                SubAfterKousinBtn()

            End If
        End Try

    End Sub

    '###########################################################################
    '機能：データ更新処理
    '引数：なし
    '戻値：なし
    '備考：
    '###########################################################################
    Private Sub SubDataUpdate()

        Dim wMsg As String = ""
        Dim wRtn As Integer
        Dim wAddMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim FocusRow As Integer = -1
        Dim FocusCol As Integer = -1
        Dim wBackGroundFlg As Boolean = False

        Try

            ' Must precede ReadSpdToList so that a cell still being edited is committed to the
            ' grid.
            CellUpdateFromEditor(btnF5) 'Ctl_ColorCheckの場合、クリックせずにButtonアクセスした時値が取れないため

            '非同期処理設定
            Me.Enabled = False

            'オペレーションログ書込
            FK01_WriteOpeLog("修正", "契約No: " & txtKykNo.Text & ", 得意先コード: " & txtTokskCd.Text &
                             ", 契約日: " & txtKykYmd.Text.Trim)

            'SPREADをリストに読込
            wRtn = ReadSpdToList(wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '入力項目エラーチェック
            wRtn = ErrCheck_2(FocusCtl, FocusRow, FocusCol, wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            'ヘッダーコントロールの値を構造体に書込
            wRtn = ReadHdControlsToStruct(wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            'DB更新用リストの作成
            wRtn = UpdateBdList(wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            wMsg = ""

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== START =========

            '同期処理(引数指定時に請求確定済かどうかのビットを立てる)

            '請求確定日を変更する時のみ請求確定されていないか確認する。 2023/09/06
            If chkChangeSeiq.Checked Then
                ' The confirmation check runs only when the change-billing box is ticked.
                ' Otherwise an already confirmed closing date does not block the update.
                wRtn = Check_SeiqKakutei(txtSimeYmd.Text.Trim, wMsg)
                If wRtn < 0 Then
                    Exit Try
                ElseIf wRtn = 100 Then
                    wMsg &= Com06.Com06_DayFmt(txtSimeYmd.Text.Trim) _
                        & "の請求確定済みのため、登録できません。"
                    Exit Try
                End If
            End If


            ' Unlike insert, the boundary check first uses the closing date held in m_KykOld,
            ' which is the value the record had when it was loaded.
            wRtn = Check_SeiqSime(m_KykOld.SIME_YMD, wAddMsg, wMsg)
            If wRtn <> 0 Then
                Exit Try
            End If

            '請求締日に変更があれば、メッセージ追加
            If m_KykOld.SIME_YMD.Trim <> "" _
               AndAlso Com06.Com06_99toDD(m_KykOld.SIME_YMD) <> txtSimeYmd.Text Then
                ' Runs only when a date was stored and its Com06_99toDD form differs from the
                ' screen text. An empty stored date skips this, and warnings from both checks
                ' accumulate in wAddMsg.
                wRtn = Check_SeiqSime(txtSimeYmd.Text, wAddMsg, wMsg)
                If wRtn <> 0 Then
                    Exit Try
                End If

                If wAddMsg <> "" Then
                    ' When either check produced a warning, it is prefixed with a line naming the
                    ' old and new closing dates, both formatted by Com06_DayFmt.
                    wAddMsg = "請求締日を" _
                            & Com06.Com06_DayFmt(Com06.Com06_99toDD(m_KykOld.SIME_YMD)) _
                            & "から" & Com06.Com06_DayFmt(txtSimeYmd.Text) & "へ変更しようとしています。" _
                            & vbCrLf & wAddMsg & vbCrLf
                End If
            End If

            ' The dialog appears only when some warning exists; with no warnings the update
            ' proceeds without asking.
            If wAddMsg <> "" Then
                If MessageBox.Show(wAddMsg & "この内容で更新してもよろしいですか？" _
                                   , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                   , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Else
                    Exit Try
                End If
            End If

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== END =========

            '更新依頼設定
            With m_BgKousin
                .Initialize()
                ' Same request set-up as insert, except the task type is DataUpdate.
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()
            wBackGroundFlg = True

        Catch ex As Exception
            Dim objSTrace As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name

        Finally
            ' Every early exit, including a declined dialog, is reported here as a DataUpdate
            ' error.
            If wBackGroundFlg = False Then

                '同期処理終了
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = wMsg
                    .FocusRow = FocusRow
                    .FocusCol = FocusCol
                    .FocusCtl = FocusCtl
                End With
                SubAfterKousinBtn()

            End If
        End Try

    End Sub

    '###########################################################################
    '機能：データ削除処理
    '引数：なし
    '戻値：なし
    '備考：請求確定日区切りチェックは、OKの場合も警告を表示する手の仕様らしい。
    '###########################################################################
    Private Sub SubDataDelete()

        Dim wMsg As String = ""
        Dim wRtn As Integer
        Dim wAddMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim FocusRow As Integer = -1
        Dim FocusCol As Integer = -1
        Dim wBackGroundFlg As Boolean = False

        ' Unlike insert and update, no grid or header values are read. Deletion works from
        ' m_KykOld, the state loaded earlier.
        Try

            '非同期処理設定
            Me.Enabled = False

            'オペレーションログ書込
            FK01_WriteOpeLog("削除", "契約No: " & txtKykNo.Text & ", 得意先コード: " & txtTokskCd.Text &
                             ", 契約日: " & txtKykYmd.Text.Trim)

            '構造体に保管された元のデータの更新処理シジを削除にしておく。
            '（更新時点以降にDBのデータが更新されていないかを検証するため）
            m_KykOld.KousinSiji = CLS_D45_Kyk.enmKouSiji.Del

            '2022/08/26 伝票発行済み警告追加（旧プログラムの仕様） ======== START ========= 
            '警告
            If m_KykOld.DEN_FL = 1 Then
                ' A record whose DEN_FL is 1 only produces a warning. The text is placed in
                ' wAddMsg ahead of any boundary warning and shown in the final dialog rather than
                ' blocking.
                wAddMsg &= "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf & _
                    vbCrLf
            End If
            '2022/08/26 伝票発行済み警告追加（旧プログラムの仕様） ======== END =========

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== START =========

            '==同期処理(引数指定時に請求確定済かどうかのビットを立てる)
            wMsg = ""
            ' The confirmation check uses the closing date on screen, and a confirmed date blocks
            ' deletion outright.
            wRtn = Check_SeiqKakutei(txtSimeYmd.Text.Trim, wMsg)
            If wRtn < 0 Then
                Exit Try
            ElseIf wRtn = 100 Then
                'エラー
                wMsg &= Com06.Com06_DayFmt(txtSimeYmd.Text.Trim) _
                    & "の請求確定済みのため、登録できません。"
                Exit Try
            End If

            '==請求締日区切りチェック
            wRtn = Check_SeiqSime(m_KykOld.SIME_YMD, wAddMsg, wMsg)
            ' The boundary check uses the stored closing date, and its warning is added after any
            ' DEN_FL warning.
            If wRtn <> 0 Then
                Exit Try
            End If

            ' The dialog is shown whether or not wAddMsg holds warnings, which are placed before
            ' the delete question. Only Yes starts the worker.
            If MessageBox.Show(wAddMsg & "この伝票を削除してもよろしいですか？" _
                               , C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                               , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                '更新依頼設定
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .MntYmd = gcnnMain.GetSvrTime(False)
                End With
                m_BgKick_WithWait.Initialize()
                bgwKousin.RunWorkerAsync()
                ' From here the Finally block leaves reporting to the background path.
                wBackGroundFlg = True
            Else
                '処理中止
                Exit Try
            End If

            '2022/08/08 請求確定チェック・請求確定日区切りチェック追加 ======== END =========

        Catch ex As Exception
            Dim objSTrace As New StackTrace(0)
            wMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name

        Finally
            ' Cancelling the dialog also comes here and is reported as a DataDelete error with an
            ' empty or check-supplied message.
            If wBackGroundFlg = False Then
                '同期処理終了
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = wMsg
                    .FocusRow = FocusRow
                    .FocusCol = FocusCol
                    .FocusCtl = FocusCtl
                End With
                SubAfterKousinBtn()

            End If
        End Try

    End Sub

    '###########################################################################
    '機能：ヘッダーコントロールの値を構造体に書込む処理
    '引数：PO_ErrMsg   : エラーメッセージ
    '戻値：終了コード
    '　　　　 0 ：正常終了
    '　　　　-1 ：該当データなし（ERROR）
    '　　　　-99：その他のエラー
    '　　　　それ以外：エラー（エラーメッセージ設定済み）
    '備考：DB更新において更新された項目を更新（CalcADDSETで再計算を行った項目
    '　　　も含めて）
    '###########################################################################
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255, so any Exit Try or exception returns it. Callers only test for a nonzero
        ' result.
        ReadHdControlsToStruct = -255
        Try
            PO_ErrMsg = ""

            Dim wRtn As Integer

            '決算年月日・月締年月日計算用日付取得
            Dim wDate As String
            ' Example: with a blank contract date and a slip date entered, the settlement and
            ' monthly closing dates are computed from the slip date.
            If txtKykYmd.Text.Trim = "" Then '契約日が未入力の場合、伝票日付を計算元の日付とする
                wDate = txtDenYmd.Text.Trim
            Else
                wDate = txtKykYmd.Text.Trim
            End If

            With m_KykNew

                .KAISYA_CD = gstrKaiCd
                '決算年月日・月締年月日計算
                wRtn = FK01_CalcKessanYmd(wDate, .SETL_YMD)
                If wRtn <> 0 Then
                    If wRtn = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                        "売上日に入力することはできません。"
                    End If
                    Exit Try
                End If
                ' Its result is not tested, so only the settlement calculation can stop this
                ' method.
                FK01_CalcMonSimYmd(wDate, .MON_SIMYMD)

                .DEN_YMD = txtDenYmd.Text.Trim
                .KYK_YMD = txtKykYmd.Text.Trim
                .MDATA_NO = m_Target.MDATA_NO
                ' Left-padded with spaces to nine characters; for example, "123" becomes six
                ' spaces followed by "123".
                .MIT_NO = txtMitNo.Text.Trim.PadLeft(9)
                .MMEI_SEQ = m_Target.MMEI_SEQ
                .KYK_URI_TYPE_FL = m_Target.KYK_URI_TYPE_FL
                ' The slip-kind code depends on the sale type: MaeSieq gives "H21" and every other
                ' type gives "H01".
                Select Case .KYK_URI_TYPE_FL
                    Case FKDef.genmKykUriTypeFl.MaeSieq
                        .DENKU_CD = "H21"
                    Case Else
                        .DENKU_CD = "H01"
                End Select

                .SEQSK_CD = m_Seqsk.CD.Trim
                .TOKSK_CD = txtTokskCd.Text
                .TOKSK_NM1 = txtTokskNm1.Text.Trim
                .TOKSK_NM2 = txtTokskNm2.Text.Trim

                .TAX_PROC_FL = m_Target.TAX_PROC_FL '消費税処理区分   通常契約は固定（外税処理）

                ' Removes the 年 and 月 markers, so a period typed as year, 年, month, 月 is stored as
                ' the digits alone.
                .KIKAN_YM_FROM = txtKikanYmFrom.Text.Trim _
                                    .Replace("年", "").Replace("月", "")
                .KIKAN_YM_TO = txtKikanYmTo.Text.Trim _
                                    .Replace("年", "").Replace("月", "")

                .KAISU = txtKaisu.Value
                .KEIJO_DD = txtKeijoDD.Text.Trim
                ' A closing date is stored only for MaeSieq, after conversion by Com06_DDto99.
                ' Other types store an empty string.
                If .KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
                    .SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text.Trim)
                Else
                    .SIME_YMD = ""
                End If

                .HIN_CD = txtHinCd.Text.Trim
                .HIN_NM1 = txtHinNm1.Text.Trim
                .KIKAKU = txtKikaku.Text.Trim
                .SUR = txtSur.Value
                .TANI_NM = cboTaniNm.Text
                .TANKA = txtTanka.Value
                .KIN = txtKin.Value

                ' With no item selected, SelectedItem is Nothing and the Tag access throws. The
                ' Catch block turns that into a -255 return carrying the exception text.
                .KAZEI_CD = CType(cboKazei.SelectedItem.Tag, String) 'ComboBOX_Add('value','text')で追加したtag値を返す 2023/12/12
                ' CInt throws on non-numeric label text, which is also caught and returned as an
                ' error.
                .ZEIRIT = CInt(lblZeirit.Text)
                .ZEIOFF = txtZeioff.Value
                .IKKATUZEI = txtZei.Value
                .GENTANKA = txtGentanka.Value      'SGK用
                .GEN_ZEIOFF = txtGenZeioff.Value   'SGK用

                .TAN_CD = txtTanCd.Text

                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD

                .NOUNYU_CD = txtNounyuCd.Text
                .NOUNYU_NM1 = txtNounyuNm1.Text
                .NOUNYU_NM2 = txtNounyuNm2.Text
                .POST_NO = txtPostNo.Text
                .ADR1 = txtAdr1.Text
                .ADR2 = txtAdr2.Text
                .TELNO = txtTelNo.Text
                .FAXNO = txtFaxNo.Text
                .GOTANTOU = txtGotantou.Text
                .TOKSK_TNO = txtTokskTno.Text
                .KENMEI = txtKenmei.Text
                .BUSYO_CD = txtBusyoCd.Text
                .BUSYO_NM = txtBusyoNm.Text
                .TIKU_CD = txtTikuCd.Text
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                .MEMO = m_Target.MEMO

                ' DEN_FL is reset to 0 on every insert or update built here.
                .DEN_FL = 0
                .INPMAN = gstrInpMan

                ' The checkbox is honoured only when editing a MaeSieq record. Every other case
                ' sets ChangeSeiq to True.
                If m_Mode = MyMode.Edit_2 _
                    AndAlso .KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq Then
                    .ChangeSeiq = chkChangeSeiq.Checked
                Else
                    .ChangeSeiq = True '通常契約及び新規モードの場合、更新処理設定
                End If

                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .TIKU_NM = lblTikuNm.Text '2022/10/19 TBCテキスト対応
                .TOKSK_RM = m_Toksk.RM    '2022/10/19 TBCテキスト対応
                .TAN_RM = lblTanRm.Text   '2022/10/19 TBCテキスト対応
                .JIGYOU_RM = lblJigyouRm.Text '2022/10/19 TBCテキスト対応

                ' Add starts with DATA_NO 0 and the number typed on screen. Edit keeps the
                ' identity of m_KykOld. Any other mode leaves these fields and KousinSiji as they
                ' already were in m_KykNew.
                Select Case m_Mode
                    Case MyMode.Add_2
                        .DATA_NO = 0
                        .KYK_NO = txtKykNo.Text.Trim
                        .KousinSiji = CLS_D45_Kyk.enmKouSiji.Add
                    Case MyMode.Edit_2
                        .DATA_NO = m_KykOld.DATA_NO
                        .KYK_NO = m_KykOld.KYK_NO
                        .KousinSiji = CLS_D45_Kyk.enmKouSiji.Upd
                    Case Else
                End Select

            End With

            ' Reached only when every assignment succeeded.
            ReadHdControlsToStruct = 0

        Catch ex As Exception
            Dim objSTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name

        Finally
        End Try
    End Function

    '###########################################################################
    '機能：SPREADからCLS_D45_Kyk登録更新用ListオブジェクトBDListに値を書込む処理
    '引数：PO_ErrMsg : エラーメッセージ
    '戻値：終了コード
    '　　　　 0 ：正常終了
    '　　　　-1 ：該当データなし（ERROR）
    '　　　　-99：その他のエラー
    '　　　　それ以外：エラー（エラーメッセージ設定済み）
    '備考：
    '###########################################################################
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255 so that an unmatched detail sequence or an exception returns nonzero.
        ReadSpdToList = -255
        Try
            PO_ErrMsg = ""

            Dim wRtn As Integer
            Dim wBd As New CLS_D45_Kyk.gtypKykBd
            Dim i As Integer
            Dim wMeiSeq As Integer
            Dim i_Old_Index As Integer
            Dim wEndRow As Integer
            Dim wMsg As String

            With m_KykNew

                ' Cleared so that repeated button presses rebuild the list instead of appending to
                ' it.
                .Bd.Clear()

                ' The last grid row is the extra row kept for deletion, so it is excluded here.
                wEndRow = spd1_Main.RowCount - 1  '最大行数は、削除用行の分プラスされている。

                '行追加中はその分を省く
                If m_GamenKyoka.RowAdd = True Then
                    ' While a row is being added, its DanSuu lines at the end of the grid are
                    ' excluded as well.
                    wEndRow -= m_SpdInfo.DanSuu
                End If

                ' Each record spans DanSuu grid rows, and i is the first row of a record. Example:
                ' DanSuu 2 and RowCount 9 give wEndRow 8 and a loop limit of 7, so i takes 0, 2, 4
                ' and 6, which is four records. With RowAdd set, wEndRow is 6 and i takes 0, 2 and
                ' 4.
                For i = 0 To wEndRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                    ' Field 12 holds the detail sequence, and 0 marks a row that has not been
                    ' saved yet.
                    wMeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(12).Dan,
                                               m_SpdInfo.Fld(12).Retu)

                    ' An unsaved row starts from an initialized record. A saved row starts from
                    ' its loaded copy, so fields not shown in the grid carry over.
                    If wMeiSeq = 0 Then
                        '行追加中で内容がない行の場合

                        wBd.Initialize()
                    Else

                        i_Old_Index = -1
                        ' A linear search matches the sequence against the list loaded earlier,
                        ' and the first match wins.
                        For j As Integer = 0 To m_KykOld.Bd.Count - 1
                            If m_KykOld.Bd.Item(j).MEI_SEQ = wMeiSeq Then
                                i_Old_Index = j
                                Exit For
                            End If
                        Next j
                        ' A nonzero sequence that is missing from m_KykOld.Bd aborts the whole
                        ' read with a message.
                        If i_Old_Index = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf _
                                         & "明細SEQ＝" & wMeiSeq & _
                                         "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Try
                        End If

                        wBd = m_KykOld.Bd.Item(i_Old_Index)
                    End If

                    ' Field 0 is the delete checkbox, and it decides the row's update instruction
                    ' below.
                    wBd.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, i + m_SpdInfo.Fld(0).Dan,
                                        m_SpdInfo.Fld(0).Retu)

                    ' The row header cell holds the line number; a blank or non-numeric value
                    ' gives 0.
                    With spd1_Main.RowHeader.Cells(i, 0)
                        If IsNumeric(.Value) Then
                            wBd.LINE_NO = CInt(.Value)
                        Else
                            wBd.LINE_NO = 0
                        End If
                    End With

                    ' Fields 1 to 6 are read into the planned date, quantity, price, amount, cost
                    ' and pre-tax cost.
                    wBd.URI_YMD = SpdComm.GetCellValue_Date(spd1_Main, i + m_SpdInfo.Fld(1).Dan,
                                        m_SpdInfo.Fld(1).Retu)
                    wBd.YOTEI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(2).Dan,
                                        m_SpdInfo.Fld(2).Retu)
                    wBd.YOTEI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(3).Dan,
                                        m_SpdInfo.Fld(3).Retu)
                    wBd.YOTEI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(4).Dan,
                                        m_SpdInfo.Fld(4).Retu)
                    wBd.YOTEI_GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(5).Dan,
                                        m_SpdInfo.Fld(5).Retu)
                    wBd.YOTEI_GEN_ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(6).Dan,
                                        m_SpdInfo.Fld(6).Retu)

                    ' The warehouse code is read only when warehouse use is enabled. Otherwise the
                    ' row keeps its loaded or initialized value.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        wBd.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(7).Dan,
                                            m_SpdInfo.Fld(7).Retu)
                    End If

                    wBd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(9).Dan,
                                        m_SpdInfo.Fld(9).Retu)
                    ' The checkbox in field 10 is stored as 1 when ticked and 0 otherwise.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, i + m_SpdInfo.Fld(10).Dan,
                                        m_SpdInfo.Fld(10).Retu) = True Then
                        wBd.STOP_FL = 1
                    Else
                        wBd.STOP_FL = 0
                    End If
                    wBd.INPMAN = gstrInpMan
                    wBd.CNTER = -1

                    '登録更新区分決定　　
                    If wMeiSeq = 0 Then
                        '登録の場合
                        If wBd.DelChk = True Then
                            ' A new row marked for deletion becomes Skip and an unmarked new row
                            ' becomes Add. A saved row becomes Del when marked and Upd otherwise.
                            wBd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Skip
                        Else
                            wBd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Add
                        End If
                    Else
                        '更新の場合
                        If wBd.DelChk = True Then
                            wBd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Del
                        Else
                            wBd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Upd
                        End If
                    End If

                    'OwnerのBDに追加
                    m_KykNew.Bd.Add(wBd)

                Next

            End With

            ' Reached only after every record block has been added to m_KykNew.Bd.
            ReadSpdToList = 0

        Catch ex As Exception
            Dim objSTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & objSTrace.GetFrame(0).GetMethod.ReflectedType.ToString _
                    & vbCrLf & objSTrace.GetFrame(0).GetMethod.Name

        Finally
        End Try
    End Function


#End Region


End Class

End Namespace
