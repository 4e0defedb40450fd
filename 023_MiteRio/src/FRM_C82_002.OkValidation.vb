' Handles the OK button of a debit/credit account edit dialog and the help and control-state
' utilities around it. ShowSetumei writes a help line for a given control into lblSetumei.
' SetChildCtrlEnabled and InitChildCtrlModified walk container trees to toggle enabled state or
' clear modified flags. SubOkSyori runs ErrCheck, which reports failure through a non-zero result
' plus a focus control and message, and on success writes the on-screen values into
' g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx). Both module indexes must therefore point at the row
' being edited before OK is pressed, and g_bC82_OkClick is set and the form closed only after a
' successful save.
Option Strict On
Option Explicit On

Imports MiteRio.FK01

Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    '*****************************************************
    '*                                                   *
    '*          定数定義                                 *
    '*                                                   *
    '*****************************************************

    ''' <summary>オペレーションモード区分</summary>
    ''' <remarks></remarks>
    Private Enum enmBunKmkDisp
        None = 0
        Kari = 1
        Kasi = 2
    End Enum
    ''' <summary>分割科目タイプ</summary>
    ''' <remarks></remarks>
    Private Enum enmBunKmkType
        None = 0
        Koza = 1 '会計科目 
        Uri = 2 '売掛金
        SirKakou = 3 '仕入加工費
    End Enum
    ''' <summary>分割科目説明統括</summary>
    ''' <remarks></remarks>
    Private Structure typBunKmkSetumei
        ''' <summary>
        ''' Holds one split-account description per side, and ShowSetumei appends these texts to the
        ''' help label, so whatever is stored in m_BunKmkSetumei decides what the split fields
        ''' display.
        ''' </summary>
        Dim Kari As typBunKmkSetumei2
        Dim Kasi As typBunKmkSetumei2
        ''' <summary>
        ''' Resets both sides to empty strings, after which ShowSetumei shows only the bracketed
        ''' caption for the split fields.
        ''' </summary>
        Sub Initialize()
            Kari.Initialize()
            Kasi.Initialize()
        End Sub
    End Structure
    ''' <summary>分割科目説明</summary>
    ''' <remarks></remarks>
    Private Structure typBunKmkSetumei2
        Dim BunFl As String '分割フラグ
        Dim BunKmk1 As String 'BUN_KMK_CD1の科目
        Dim BunKmk2 As String 'BUN_KMK_CD2の科目
        Sub Initialize()
            BunFl = ""
            BunKmk1 = ""
            BunKmk2 = ""
        End Sub
    End Structure

#Region "画面基本制御処理"
    ''' <summary>
    ''' コントロールが変更イベント時に、コントロール名に対応した説明を表示する
    ''' </summary>
    ''' <param name="PI_CtrlName">コントロールナンバー</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        ' Cleared first so that a control name not listed below leaves the label empty instead of
        ' keeping the previous control's text.
        Me.lblSetumei.Text = ""

        Dim strHjo As String

        ' Cases compare against each control's live Name property, so the caller must pass
        ' Control.Name rather than a caption or an index.
        Select Case PI_CtrlName

            Case Me.txtDenpyoFl.Name
                Me.lblSetumei.Text = "【伝票区切】システムで設定します"
            Case Me.cboKessanFl.Name
                Me.lblSetumei.Text = "【決算処理フラグ】リストから選択して下さい"
            Case Me.txtDenpyoYmd.Name
                Me.lblSetumei.Text = "【伝票日付】生成元の伝票日付を転送します"
            Case Me.txtDenpyoNo.Name
                Me.lblSetumei.Text = "【伝票番号】生成元の伝票Noを転送します"
            Case Me.chkKariBmnFl.Name
                Me.lblSetumei.Text = "【借方部門使用フラッグ】チェックON=部課マスタ.奉行部門をコンバートします。OFF=借方部門の入力可になります"
            Case Me.txtKariBmnCd.Name
                Me.lblSetumei.Text = "【借方部門】省略または勘定奉行の部門を入力して下さい"
            Case Me.chkKasiBmnFl.Name
                Me.lblSetumei.Text = "【貸方部門使用フラッグ】チェックON=部課マスタ.奉行部門をコンバートします。OFF=貸方部門の入力可になります"
            Case Me.txtKasiBmnCd.Name
                Me.lblSetumei.Text = "【貸方部門】省略または勘定奉行の部門を入力して下さい"
            Case Me.txtKariKmkCd.Name
                Me.lblSetumei.Text = "【借方科目】勘定奉行の科目を入力して下さい"
            Case Me.txtKasiKmkCd.Name
                Me.lblSetumei.Text = "【貸方科目】勘定奉行の科目を入力して下さい"
            Case Me.chkKariHjoFl.Name
                strHjo = "【借方補助使用フラッグ】チェックON=奉行補助をコンバートします。"
                ' The OFF wording depends on the sub-account box: when visible it becomes
                ' editable, when hidden the value is processed as a space.
                If Me.txtKariHjoCd.Visible Then
                    strHjo = strHjo & "OFF=借方補助の入力可になります"
                Else
                    strHjo = strHjo & "OFF=借方補助はSPACEとして処理されます"
                End If
                Me.lblSetumei.Text = strHjo
            Case Me.txtKariHjoCd.Name
                Me.lblSetumei.Text = "【借方補助】省略または勘定奉行の補助科目を入力して下さい"
            Case Me.chkKasiHjoFl.Name
                strHjo = "【貸方補助使用フラッグ】チェックON=奉行補助をコンバートします。"
                If Me.txtKasiHjoCd.Visible Then
                    strHjo = strHjo & "OFF=貸方補助の入力可になります"
                Else
                    strHjo = strHjo & "OFF=貸方補助はSPACEとして処理されます"
                End If
                Me.lblSetumei.Text = strHjo
            Case Me.txtKasiHjoCd.Name
                Me.lblSetumei.Text = "【貸方補助】省略または勘定奉行の補助科目を入力して下さい"
            Case Me.chkKariBunFl.Name
                ' The split-field texts are read from m_BunKmkSetumei at call time, so they
                ' reflect whatever was last stored there.
                Me.lblSetumei.Text = "【借方科目分割フラッグ】" & m_BunKmkSetumei.Kari.BunFl
            Case Me.txtKariBunKmkCd1.Name
                Me.lblSetumei.Text = "【借方分割科目1】" & m_BunKmkSetumei.Kari.BunKmk1
            Case Me.txtKariBunKmkCd2.Name
                Me.lblSetumei.Text = "【借方分割科目2】" & m_BunKmkSetumei.Kari.BunKmk2
            Case Me.chkKasiBunFl.Name
                Me.lblSetumei.Text = "【貸方科目分割フラッグ】" & m_BunKmkSetumei.Kasi.BunFl
            Case Me.txtKasiBunKmkCd1.Name
                Me.lblSetumei.Text = "【貸方分割科目1】" & m_BunKmkSetumei.Kasi.BunKmk1
            Case Me.txtKasiBunKmkCd2.Name
                Me.lblSetumei.Text = "【貸方分割科目2】" & m_BunKmkSetumei.Kasi.BunKmk2
            Case Me.txtKariGak.Name
                Me.lblSetumei.Text = "【借方金額】税込金額で受け入れます"
            Case Me.txtKasiGak.Name
                Me.lblSetumei.Text = "【貸方金額】税込金額で受け入れます"
            Case Me.txtKariZei.Name
                Me.lblSetumei.Text = "【借方消費税】内税額を集計して受け入れます"
            Case Me.txtKasiZei.Name
                Me.lblSetumei.Text = "【貸方消費税】内税額を集計して受け入れます"
            Case Me.txtKariZeiKeisan.Name
                Me.lblSetumei.Text = "【借方税計算】システムで設定します"
            Case Me.txtKasiZeiKeisan.Name
                Me.lblSetumei.Text = "【貸方税計算】システムで設定します"
            Case Me.txtKariZeiKbn.Name
                Me.lblSetumei.Text = "【借方税区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.txtKasiZeiKbn.Name
                Me.lblSetumei.Text = "【貸方税区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.txtKariJigyo.Name
                Me.lblSetumei.Text = "【借方事業区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.txtKasiJigyo.Name
                Me.lblSetumei.Text = "【貸方事業区分】勘定奉行の[科目体系登録]_[総勘定科目登録]_[属性登録]に従います"
            Case Me.txtTekiyou.Name
                Me.lblSetumei.Text = "【摘要】省略時はシステムで設定しますが、入力した場合はそちらを優先します"

            Case Me.btnOk.Name
                Me.lblSetumei.Text = "【OK】入力/変更内容を反映して主画面に戻ります"
            Case Me.btnCancel.Name
                Me.lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して主画面に戻ります"
        End Select

    End Sub
#End Region

#Region "画面コントロール制御処理"

    ''' <summary>
    ''' 子コントロールの使用可否を設定
    ''' </summary>
    ''' <param name="PI_Container">親コントロール</param>
    ''' <param name="PI_ChildEnabled">使用可否</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        Dim Ctr As Control
        For Each Ctr In PI_Container.Controls
            ' TypeName gives the runtime class name without namespace, so only the listed input
            ' types and Button are toggled. Labels and other types keep their state, and Panel or
            ' GroupBox are not disabled themselves but recursed into so that their inputs are
            ' toggled one by one.
            Select Case TypeName(Ctr)

                Case "Ctl_GcColorText", _
                    "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    Ctr.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If Ctr.HasChildren Then
                        SetChildCtrlEnabled(Ctr, PI_ChildEnabled)
                    End If
            End Select
        Next Ctr

    End Sub
    ''' <summary>
    ''' 子コントロールの変更フラグを初期化
    ''' </summary>
    ''' <param name="PI_Container">親コントロール</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        '(パラメタ配列から)コンテナ数分ループ
        For nCnt As Integer = 0 To (PI_Container.Length - 1)

            ' Only the listed editable types get Modified reset; check boxes and radio buttons are
            ' not touched here, unlike in SetChildCtrlEnabled.
            For Each Ctr As Control In PI_Container(nCnt).Controls

                Select Case TypeName(Ctr)
                    Case "Ctl_GcColorText"
                        CType(Ctr, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(Ctr, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(Ctr, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(Ctr, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(Ctr, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If Ctr.HasChildren Then
                            ' The recursive call passes the single container as a one-element
                            ' ParamArray.
                            InitChildCtrlModified(Ctr)
                        End If
                End Select
            Next Ctr

        Next nCnt

    End Sub
#End Region

#Region "コントロール制御処理"
    ''' <summary>
    ''' OKボタンの状態が無効の時に、状態を有効にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeOkBtnStateToCanUse()

        'OKボタンの状態が無効ならば、有効にする（常に有効になっていれば同一処理）
        If m_CanEdit = True Then
            ' Runs only while m_CanEdit is True, so in a read-only state the button keeps whatever
            ' state it has.
            If Me.btnOk.Enabled = False Then
                Me.btnOk.Enabled = True
            End If
        End If

    End Sub
#End Region

#Region "個別処理"
    ''' <summary>
    ''' ＯＫボタンクリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubOkSyori()
        Dim strErrMsg As String = ""
        Dim objFocusCtl As System.Windows.Forms.Control = Nothing
        Dim nRet As Integer
        Dim rBugyoKmk As CLS_C82_Bugyo.gtypBugyoKmk = Nothing
        Dim bOkFlg As Boolean = False

        Try
            ' Disabling the form blocks further clicks while checking and saving; Finally
            ' re-enables it before the focus step, because a child's Enabled reads False while its
            ' form is disabled and the focus check would otherwise always fail.
            Me.Enabled = False

            'エラーチェック
            nRet = ErrCheck(objFocusCtl, strErrMsg)
            ' A non-zero result leaves bOkFlg False, so the form stays open and Finally focuses
            ' the offending field and shows the message.
            If nRet <> 0 Then Exit Try

            With g_DenBnr(g_nDenBnrIdx)

                ' The category-level EdtFlg is set as well as the row's, marking the whole group
                ' as edited.
                .EdtFlg = True '編集あり
                ' The row is copied into a local, updated field by field and assigned back below;
                ' the write-back is needed when the element type is a value type, because List
                ' indexing returns a copy.
                rBugyoKmk = .KmkLst(g_nKmkLstIdx)

                ' The stored flag is the Tag of the selected combo item, not its displayed text.
                rBugyoKmk.KESSAN_FL = CStr(Me.cboKessanFl.SelectedItem.Tag)
                rBugyoKmk.KARI_BMN = Me.txtKariBmnCd.Text
                rBugyoKmk.KARI_KMK = Me.txtKariKmkCd.Text
                rBugyoKmk.KARI_HJO = Me.txtKariHjoCd.Text
                rBugyoKmk.KASI_BMN = Me.txtKasiBmnCd.Text
                rBugyoKmk.KASI_KMK = Me.txtKasiKmkCd.Text
                rBugyoKmk.KASI_HJO = Me.txtKasiHjoCd.Text
                rBugyoKmk.TEKIYOU = Me.txtTekiyou.Text
                ' CInt(True) is -1 in Visual Basic, so multiplying by -1 stores 1 for checked and
                ' 0 for unchecked.
                rBugyoKmk.KARI_HJO_FL = CInt(Me.chkKariHjoFl.Checked) * -1
                rBugyoKmk.KASI_HJO_FL = CInt(Me.chkKasiHjoFl.Checked) * -1
                rBugyoKmk.KARI_BMN_FL = CInt(Me.chkKariBmnFl.Checked) * -1
                rBugyoKmk.KASI_BMN_FL = CInt(Me.chkKasiBmnFl.Checked) * -1
                rBugyoKmk.KARI_BUN_FL = CInt(Me.chkKariBunFl.Checked) * -1
                rBugyoKmk.KASI_BUN_FL = CInt(Me.chkKasiBunFl.Checked) * -1
                rBugyoKmk.KARI_BUN_KMK1 = Me.txtKariBunKmkCd1.Text
                rBugyoKmk.KARI_BUN_KMK2 = Me.txtKariBunKmkCd2.Text
                rBugyoKmk.KASI_BUN_KMK1 = Me.txtKasiBunKmkCd1.Text
                rBugyoKmk.KASI_BUN_KMK2 = Me.txtKasiBunKmkCd2.Text

                rBugyoKmk.EdtFlg = True '編集あり
                ' Every successful save resets DelChk, so an edited row is no longer marked by
                ' that check.
                rBugyoKmk.DelChk = False 'チェックＯＦＦ

                .KmkLst(g_nKmkLstIdx) = rBugyoKmk

            End With '配列１行編集終わり

            bOkFlg = True

            Exit Try

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its class and method name; bOkFlg
            ' stays False and the form does not close.
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            'フォーカスコントロール初期化後にフォーカスを移す
            Try
                If Not objFocusCtl Is Nothing Then
                    If objFocusCtl.Enabled Then
                        objFocusCtl.Focus()
                    End If
                End If
                objFocusCtl = Nothing
            Catch ex As Exception
            End Try
            ' Shown after the focus move, so the offending field already has focus when the
            ' message box is dismissed.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bOkFlg = True Then
                ' Set only on the successful path of this method, which is how the calling form
                ' can tell the dialog ended by OK.
                g_bC82_OkClick = True
                Me.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' エラーチェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl">フォーカスコントロール</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:エラー無し 0以外:エラー発生</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_FocusCtl As System.Windows.Forms.Control _
                           , ByRef PO_ErrMsg As String _
                           ) As Integer

        ' Starts at -255 so that any early exit, including an exception, returns non-zero; only
        ' passing every check sets 0.
        ErrCheck = -255

        Try

            '画面終了チェック
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '必須チェック
            If Me.txtKariKmkCd.Text = "" Then
                PO_FocusCtl = Me.txtKariKmkCd
                PO_ErrMsg = "借方科目を入力して下さい。"
                Exit Try
            End If

            If Me.txtKasiKmkCd.Text = "" Then
                PO_FocusCtl = Me.txtKasiKmkCd
                PO_ErrMsg = "貸方科目を入力して下さい。"
                Exit Try
            End If

            '****************************************************************
            '分割科目の同一科目が入力されていないかをチェック
            If chkKariBunFl.Checked Then
                If Me.txtKariBunKmkCd1.Text = "" Then
                    PO_FocusCtl = Me.txtKariBunKmkCd1
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If
                If Me.txtKariBunKmkCd2.Text = "" Then
                    PO_FocusCtl = Me.txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目を入力して下さい。"
                    Exit Try
                End If
                ' The comparison is exact string equality, so codes differing only in case or
                ' surrounding spaces count as different.
                If Me.txtKariBunKmkCd1.Text = Me.txtKariBunKmkCd2.Text Then
                    PO_FocusCtl = Me.txtKariBunKmkCd2
                    PO_ErrMsg = "借方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If
            If chkKasiBunFl.Checked Then
                If Me.txtKasiBunKmkCd1.Text = "" Then
                    PO_FocusCtl = Me.txtKasiBunKmkCd1
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If
                If Me.txtKasiBunKmkCd2.Text = "" Then
                    PO_FocusCtl = Me.txtKasiBunKmkCd2
                    PO_ErrMsg = "貸方分割科目を入力して下さい。"
                    Exit Try
                End If
                If Me.txtKasiBunKmkCd1.Text = Me.txtKasiBunKmkCd2.Text Then
                    PO_FocusCtl = Me.txtKasiBunKmkCd2
                    PO_ErrMsg = "貸方分割科目に同一科目を入力することはできません。"
                    Exit Try
                End If
            End If

            '****************************************************************
            ErrCheck = 0

            Exit Try

        Catch ex As Exception
            ' The result keeps its initial -255 here, so the caller treats the exception as a
            ' failed check and shows this text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

        End Try

    End Function
#End Region


End Class
