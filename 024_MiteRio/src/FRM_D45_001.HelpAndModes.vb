' Shows context help for the focused control and moves the contract screen between its add and
' edit/delete stages. ShowSetumei picks a description in lblSetumei by control name, or by the
' grid field under the given cell. The stage-1 routines reset the key fields and lookup
' structures, then call SubChangeMode. The stage-2 routines disable the form, clear input state,
' validate the stage-1 keys through ErrCheck_*, fill the header and grid from m_KykNew, refresh
' totals and switch mode. Each routine gathers any error text in strRtnMsg and shows it only after
' focus has been placed in its Finally block.
Option Explicit On

Imports MiteRio.FK01
Imports MiteRio.FK02
Imports GrapeCity.Win.Editors

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "コントロール部制御"

    '--------------------------------------------------------------------------------
    '	機能：説明書きの表示
    '	引数：PI_CtrlName   I  表示するコントロール名
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                            Optional ByVal PI_Row As Integer = -1, _
                            Optional ByVal PI_Col As Integer = -1)

        ' Cleared first so that any control without a matching case, such as btnF11 or an unlisted
        ' grid field, leaves the label blank instead of keeping the previous control's text.
        lblSetumei.Text = ""

        ' Matching is by control Name, so the caller must pass the focused control's Name. Any
        ' name not listed falls to Case Else and is treated as a cell of the detail grid.
        Select Case PI_CtrlName
            '-----------------------------
            '伝票部
            '-----------------------------
            Case txtKykNo.Name
                lblSetumei.Text = "【契約No】新規時は自動採番されます（手入力の設定時を除く）。修正・削除時は対象の契約Noを入力します"
            Case txtMitNo.Name
                lblSetumei.Text = "【見積No】新規時のみ入力可能です。指定すると見積伝票の明細行を元に表示されます。伝票登録後の変更はできません"
            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先コード】新規時のみ必須項目です。伝票登録後の変更はできません"
            Case txtTokskNm1.Name, txtTokskNm2.Name
                lblSetumei.Text = "【得意先名１～２】得意先コード入力時にマスタの内容で自動設定されます。手入力も可能です"
            ' The prefix is built from the radio button's own caption, so the help text follows
            ' whatever wording the button displays.
            Case radKykUriType_TeikiUri.Name
                lblSetumei.Text = "【" & radKykUriType_TeikiUri.Text & "】定期的に決まった商品を請求、売上する形式です。伝票登録後の変更はできません"
            Case radKykUriType_MaeSeiq.Name
                lblSetumei.Text = "【" & radKykUriType_MaeSeiq.Text & "】一旦契約金額で請求後、契約金額÷契約月数を毎月売上計上する形式です。伝票登録後の変更はできません"
            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】新規時のみ選択可能です。売上形式が「前受請求」の場合、請求時外税は選択できません。伝票登録後の変更はできません"
            Case txtHinCd.Name
                lblSetumei.Text = "【商品コード】必須入力です"
            Case txtHinNm1.Name
                lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
            Case txtKikaku.Name
                ' The bracketed title comes from gstrKIKAKU_TITLE rather than a fixed word, so it
                ' matches the caption that setting gives this field.
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品コード入力時にマスタの品名２が自動設定されます"
            Case txtSur.Name
                lblSetumei.Text = "【数量】指定すると金額および原価が自動計算されます"
            Case cboTaniNm.Name
                lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます。手入力も可能です"
            Case txtTanka.Name
                lblSetumei.Text = "【単価】定期売上では１ヶ月分の金額を指定します。前受請求では契約期間全体での金額を指定します"
            Case txtGentanka.Name
                lblSetumei.Text = "【原単価】定期売上では１ヶ月分の金額を指定します。前受請求では契約期間全体での金額を指定します"
            Case txtKikanYmFrom.Name, txtKikanYmTo.Name
                lblSetumei.Text = "【契約期間】売上を計上する期間を指定します"
            Case txtKaisu.Name
                lblSetumei.Text = "【月数】契約期間の月数を表示します"
            Case txtKeijoDD.Name
                lblSetumei.Text = "【計上日】売上伝票を作成する際の売上日の日付部分を指定します。1～27、99（月末日）のみ登録可能です"
            Case txtKin.Name
                lblSetumei.Text = "【契約金額】全期間分の売上金額です。定期売上では「数量×単価×契約月数」、前受請求では「数量×単価」が表示されます"
            Case txtZei.Name
                lblSetumei.Text = "【消費税】契約金額から算出した消費税です。定期売上では概算となります（売上伝票作成時または請求時に実際の消費税が算出されます）。前受請求ではこの画面の消費税が請求されます（請求書に印字されます）"
            Case cboKazei.Name
                lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"
            Case txtGenZeioff.Name
                lblSetumei.Text = "【原価】全期間分の原価を表示します。定期売上では「数量×原単価×契約月数」、前受請求では「数量×原単価」が表示されます"
            Case txtKykYmd.Name
                lblSetumei.Text = "【契約日】契約の締結日です。契約日が未入力のときは未契約とみなされ、定期売上作成で売上伝票は作成されません"
            Case txtDenYmd.Name
                lblSetumei.Text = "【起票日】伝票を起票した日付です。必須項目です"
            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締日】契約日から自動算出されます。計上形式＝前受請求のみ入力可能、必須項目です。指定締日の請求書で契約金額が請求されます"
            Case btnMakeUriYotei.Name
                lblSetumei.Text = "【売上予定作成】クリックすると契約期間の売上予定を作成します。売上伝票作成済みの売上予定がある場合は使用できません"
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します"
            Case txtNounyuCd.Name
                lblSetumei.Text = "【納入先コード】任意項目です"
            Case txtNounyuNm1.Name, txtNounyuNm2.Name
                lblSetumei.Text = "【納入先名１～２】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtPostNo.Name
                lblSetumei.Text = "【納入先〒】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtAdr1.Name, txtAdr2.Name
                lblSetumei.Text = "【納入先住所１～２】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtTelNo.Name
                lblSetumei.Text = "【納入先TEL】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtFaxNo.Name
                lblSetumei.Text = "【納入先FAX】納入先コード入力時にマスタの内容で自動設定されます"
            Case txtBusyoCd.Name
                lblSetumei.Text = "【部署コード】事前に部署マスタで登録しておいたコードを入力することで部署名の入力の手間を省きます"
            Case txtBusyoNm.Name
                lblSetumei.Text = "【部署名】部署コード入力時にマスタの内容で自動設定されます"
            Case txtTikuCd.Name
                lblSetumei.Text = "【地区】新規時は運用設定により得意先の地区が初期設定されます"
            Case txtTokskTno.Name
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"
            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm1.Name, txtTekiNm2.Name
                lblSetumei.Text = "【摘要１～２】摘要コード入力時にマスタの内容で自動設定されます"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name
                ' F11 deliberately gets no help, and the label stays empty from the earlier clear.
                Exit Select
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            ' Reached for every name that matches no header control or button. From here only the
            ' row and column arguments matter, and they default to -1 when the caller omits them.
            Case Else
                '-----------------------------
                '明細部
                '-----------------------------
                '列位置により説明を切り替える
                Dim intCol As Integer
                ' Turns the physical row and column into a logical field index in intCol, using
                ' the layout held in m_SpdInfo. The cases below are keyed to that index, so
                ' reordering grid fields requires renumbering them.
                Call SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intCol, 0)
                Select Case intCol
                    Case 0
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case 1
                        lblSetumei.Text = "【売上日】売上伝票が作成されたときに設定される売上日です"
                    Case 2
                        lblSetumei.Text = "【予定数量】基本情報の数量が表示されます"
                    Case 3
                        lblSetumei.Text = "【予定単価】定期売上では基本情報の単価が表示されます。前受請求では予定金額÷数量が表示されます"
                    Case 4
                        lblSetumei.Text = "【予定金額】定期売上では「予定数量×予定単価」が表示されます。前受請求では「契約金額÷月数」が表示されます。（端数金額がある場合は最終行で調整）"
                    Case 5
                        lblSetumei.Text = "【予定原単価】定期売上では基本情報の原単価が表示されます。前受請求では予定原価÷数量が表示されます"
                    Case 6
                        lblSetumei.Text = "【予定原価】定期売上では「予定数量×予定単価」が表示されます。前受請求では「原価÷月数」が表示されます。（端数金額がある場合は最終行で調整）"
                    ' Indexes 7 and 8 share one warehouse text, so both grid fields show the same
                    ' help.
                    Case 7 To 8
                        lblSetumei.Text = "【倉庫】定期売上で在庫管理する商品のみ商品マスタの倉庫が初期表示されます。 前受請求では指定できません。space、F4=倉庫参照"
                    Case 9
                        lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"
                    Case 10
                        lblSetumei.Text = "【停止チェック】定期売上のみ使用可能です。チェックONにすると定期売上作成で売上伝票は作成されません"
                    Case 11
                        lblSetumei.Text = "【売上伝票No】作成済みの売上伝票Noです"
                    ' Any index outside 0 to 11 keeps the label blank.
                    Case Else
                        ' 何も表示しない
                End Select
        End Select

    End Sub

#End Region

#Region "別モード遷移"

    '--------------------------------------------------------------------------------
    '	機能：別モード遷移（新規登録モード１）
    '	引数：なし
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub SubModeAdd_1()

        Const FCT_NAME As String = "SubModeAdd_1"  ' (メソッド名設定)
        Dim strRtnMsg As String = ""
        Dim strWork As String = ""
        Dim ctlNextFocus As Control = Nothing

        Try
            '採番（抑止・印刷しない）
            With m_Saiban
                ' Gets the numbering settings and the next number into m_Saiban, using the default
                ' slip date as the base. A non-zero result abandons the switch before anything on
                ' screen is cleared.
                If FK01.FK01_GetSaiban(False, _
                                       "H", _
                                       m_KjnDate.DefaultDenYmd, _
                                       .SAIBANHOU, _
                                       .DATA_NO, _
                                       .DEN_NO, _
                                       strRtnMsg, _
                                       .MIN_NO, _
                                       .MAX_NO) <> 0 Then
                    ' Exit Sub still runs Finally, so the form is shown, focus is set, and any
                    ' text the numbering call left in strRtnMsg is displayed.
                    Exit Sub
                End If
            End With

            ' With manual numbering the key field is left blank and receives focus for typing.
            ' With automatic numbering the issued number is shown, and focus skips ahead to the
            ' estimate number if it is a tab stop, otherwise to the customer code.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                '採番方法：入力
                strWork = ""
                ctlNextFocus = txtKykNo
            Else
                '採番方法：自動
                strWork = m_Saiban.DEN_NO
                If txtMitNo.TabStop Then
                    ctlNextFocus = txtMitNo
                Else
                    ctlNextFocus = txtTokskCd
                End If
            End If

            '変数クリア
            m_Target.Initialize()

            '画面クリア
            txtKykNo.Text = strWork
            ' Modified is reset after each programmatic assignment, so code that checks Modified
            ' sees these values as unedited.
            txtKykNo.Modified = False
            txtMitNo.Text = ""
            txtMitNo.Modified = False
            lblMitLineNo.Text = ""
            txtTokskCd.Text = ""
            txtTokskCd.Modified = False
            ' Each lookup structure is reset together with its fields, so customer, billing and
            ' item data from the previous slip cannot carry into the new one.
            m_Toksk.Initialize(False)
            txtTokskNm1.Text = ""
            txtTokskNm1.Modified = False
            txtTokskNm2.Text = ""
            txtTokskNm2.Modified = False
            m_SimeYmdChkArgs.Initialize()
            m_Seqsk.Initialize(False)
            m_Hin.Initialize()
            lblSeqskCd.Text = ""
            ' A new contract defaults to SeiqSoto, whereas the edit/delete path defaults to
            ' DenSoto.
            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            ' The handler is called directly with Nothing for sender and arguments to apply the
            ' settings that depend on the sales type, so it must not use those parameters.
            Call radKykAdd_TeikiUri_CheckedChanged(Nothing, Nothing)
            ' The mode switch comes last, after every key field has been prepared.
            Call SubChangeMode(MyMode.Add_1)


        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message gets the class
            ' and method name appended to the exception text.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtnMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            'フォーカス設定
            Try
                '見得ないままFocus取られると辛いので最後にする
                Me.Show()
                ' Focus goes to the chosen control only if it is enabled. Otherwise the next
                ' focusable control from pnlKey is used.
                If ctlNextFocus IsNot Nothing AndAlso ctlNextFocus.Enabled Then
                    ctlNextFocus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlNextFocus = Nothing

            Catch ex As Exception
            End Try

            ' The message box is shown after focus is placed, so it appears over the visible form.
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    '	機能：別モード遷移（入力・修正・削除モード１）
    '	引数：PI_Mode   I  遷移先モードID
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)

        Const FCT_NAME As String = "SubModeEdit_1"  ' (メソッド名設定)
        Dim strRtnMsg As String = ""
        Dim ctlNextFocus As Control = Nothing

        ' The clearing below runs only when coming from a mode other than Edit_1 or Delete_1.
        ' Switching between edit and delete stage 1 therefore keeps the key already entered.
        Try

            '入力・修正・削除モード１移行時は初期化（表示し直し）が必要
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                '変数クリア
                m_Target.Initialize()

                '画面クリア
                txtKykNo.Text = ""
                txtKykNo.Modified = False
                txtMitNo.Text = ""
                txtMitNo.Modified = False
                lblMitLineNo.Text = ""
                txtTokskCd.Text = ""
                txtTokskCd.Modified = False
                txtTokskNm1.Text = ""
                txtTokskNm1.Modified = False
                txtTokskNm2.Text = ""
                txtTokskNm2.Modified = False
                m_Toksk.Initialize(False)
                m_SimeYmdChkArgs.Initialize()
                m_Seqsk.Initialize(False)
                m_Hin.Initialize()
                lblSeqskCd.Text = ""
                ' The edit/delete path resets tax processing to DenSoto, unlike the add path.
                Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.DenSoto)

            End If

            ' Focus always starts on the contract number, because editing or deleting needs an
            ' existing key.
            ctlNextFocus = txtKykNo
            ' PI_Mode is passed straight through, so this one routine serves both the edit and
            ' delete stage 1.
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtnMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            'フォーカス設定
            Try
                '見得ないままFocus取られると辛いので最後にする
                Me.Show()
                If ctlNextFocus IsNot Nothing AndAlso ctlNextFocus.Enabled Then
                    ctlNextFocus.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlNextFocus = Nothing

            Catch ex As Exception
            End Try

            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '--------------------------------------------------------------------------------
    '	機能：別モード遷移（新規登録モード２）
    '	引数：なし
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub SubModeAdd_2()

        Const FCT_NAME As String = "SubModeAdd_2"  ' (メソッド名設定)
        Dim strRtnMsg As String = ""
        Dim ctlNextFocus As Control = Nothing

        Try
            ' The form stays disabled while data loads, to block input. Finally re-enables it on
            ' every path, early exits included, before focus is set, since controls on a disabled
            ' form cannot take focus.
            Me.Enabled = False

            ' Per-input state and m_KykOld are cleared because a new contract has no prior saved
            ' version to compare against.
            Call HensuuClear_On_DataInput()

            m_KykOld.Initialize()
            ' Screen permissions for Add_2 are applied before validation and before the header is
            ' filled.
            Call Ser_GamenKyoka_ByMode(MyMode.Add_2)

            '関連マスタの存在チェック・再取得する項目はある？
            If ErrCheck_Add_1(ctlNextFocus, strRtnMsg) <> 0 Then
                ' On a non-zero result the routine stops. ErrCheck_Add_1 receives ctlNextFocus and
                ' strRtnMsg, and Finally uses them to choose focus and show a message.
                Exit Sub
            End If

            '日付エリアの表示形式を調整
            Call SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)

            '新規初期表示
            With m_KykNew
                ' The slip date defaults to the base date, while the contract date is left for the
                ' user. The sales type is carried over from m_Target.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                .KYK_YMD = "" 'ユーザー入力
                .KYK_URI_TYPE_FL = m_Target.KYK_URI_TYPE_FL
                ' Defaults for the rep, contact, area and quantity are applied only when MDATA_NO
                ' is 0. Otherwise these fields keep whatever m_KykNew already holds.
                If m_Target.MDATA_NO = 0 Then
                    ' The login setting decides the rep: the entering user's code, or else the
                    ' customer's trimmed sales rep code.
                    If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                        .TAN_CD = FK01.gstrInpMan
                    Else
                        .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                    End If
                    .GOTANTOU = m_Toksk.GOTANTOU.Trim
                    .TIKU_CD = m_Toksk.TIKU_CD.Trim()
                    ' A new contract starts with a quantity of 1.
                    .SUR = 1
                End If

                'Tantoの取得
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    ' A negative lookup result leaves the routine, and this routine adds no
                    ' message of its own.
                    Exit Sub
                Else
                    ' m_Tanto is taken from the shared lookup result, and its name, division and
                    ' business-unit fields are copied into the header record.
                    m_Tanto = FK02.gusrFK02_Tanto
                    .TAN_RM = m_Tanto.TAN_RM
                    .BUKA_CD = m_Tanto.BUKA_CD
                    .JIGYOU_CD = m_Tanto.JIGYOU_CD
                    .JIGYOU_RM = m_Tanto.JIGYOU_RM
                End If
            End With

            'ヘッダ部画面セット
            Call SetHd_FromStruct(m_KykNew, True)

            '請求日付エリアの表示内容を調整
            Call ResetKjnDate(m_KykNew.DEN_YMD, m_KykNew.KYK_YMD)

            '合計金額編集
            Call HdInput_On_Kin()

            'spd明細部画面セット
            If SetSpdFromList(m_KykNew.Bd, strRtnMsg) <> 0 Then
                ' The header, date area and amount totals are all set before the grid. A grid
                ' failure exits here without switching mode.
                Exit Sub
            End If

            '合計金額表示
            Call RefreshTotal(-1)

            'モード遷移
            Call SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            ' Same method-name capture as the other routines, so every error message names where
            ' it came from.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtnMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Re-enabled before focus is set, so the Focus call below can take effect.
            Me.Enabled = True

            'フォーカス設定
            Try
                '見得ないままFocus取られると辛いので最後にする
                If ctlNextFocus IsNot Nothing AndAlso ctlNextFocus.Enabled Then
                    ctlNextFocus.Focus()
                Else
                    ' The fallback search starts from pnlHd, because stage 2 works in the header
                    ' rather than the key panel.
                    Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlNextFocus = Nothing

            Catch ex As Exception
            End Try

            ' Messages from ErrCheck_Add_1, SetSpdFromList or an exception all reach the user
            ' through this single box.
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '--------------------------------------------------------------------------------
    '	機能：別モード遷移（入力・修正・削除モード２）
    '	引数：PI_mode    I   対象モード
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)

        Const FCT_NAME As String = "SubModeEdit_2"  ' (メソッド名設定)
        Dim strRtnMsg As String = ""
        Dim ctlNextFocus As Control = Nothing

        Try
            ' Disabled for the load. The matching re-enable is in Finally, so early exits do not
            ' leave the form locked.
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            ' Nothing in this routine fills m_KykNew, so it must already hold the contract when
            ' its item code and detail list are read below.
            m_KykOld.Initialize()
            Call Ser_GamenKyoka_ByMode(PI_Mode)

            '関連マスタの存在チェック・再取得する項目はある？
            If ErrCheck_Edit_1(ctlNextFocus, strRtnMsg, False) <> 0 Then
                ' A non-zero result from ErrCheck_Edit_1 aborts the switch. Any focus target or
                ' message it set is used in Finally.
                Exit Sub
            End If

            '日付エリアの表示形式を調整
            Call SetHdDateDisplayFormat(m_Toksk.SIME_TYPE)

            ' The item master record for the contract's product is fetched again, and m_Hin is
            ' copied from the shared lookup result, so item-dependent behaviour matches the loaded
            ' contract.
            FK02.FK02_Search_Hin(m_KykNew.HIN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
            m_Hin = FK02.gusrFK02_Hin

            'ヘッダ部画面セット
            Call SetHd_FromStruct(m_KykNew, True)

            'spd明細部画面セット
            If SetSpdFromList(m_KykNew.Bd, strRtnMsg) <> 0 Then
                ' Unlike the add path, no date-area reset or amount recalculation runs between the
                ' header and the grid, so the stored values are displayed as they are.
                Exit Sub
            End If
            '合計金額表示
            Call RefreshTotal(-1)

            'モード遷移
            Call SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' Any exception is turned into a message naming the method, shown after focus is
            ' restored.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strRtnMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Re-enabling always happens, even after an early exit from the validation or grid
            ' step.
            Me.Enabled = True

            'フォーカス設定
            Try
                '見得ないままFocus取られると辛いので最後にする
                If ctlNextFocus IsNot Nothing AndAlso ctlNextFocus.Enabled Then
                    ctlNextFocus.Focus()
                Else
                    ' Falls back to the first focusable header control when no valid target was
                    ' set.
                    Call Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlNextFocus = Nothing

            Catch ex As Exception
            End Try

            ' The message box is shown only when some step recorded text, after the form has been
            ' re-enabled and focused.
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
