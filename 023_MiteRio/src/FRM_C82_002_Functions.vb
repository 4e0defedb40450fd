' Prepares the item-edit form from the selected entry,
' g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx). It sets up shortcuts and combos first, then the
' header labels, then the debit (借方) and credit (貸方) fields. After that, layout rules driven by
' the posting mode g_nTenkiKbn and the voucher code DENKU_CD decide which fields are visible.
' Loading the values runs checkbox handlers that enable OK, so OK is disabled only after every
' value is in place, and edit rights are applied last.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread

Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

#Region "変数"
#End Region

    '==============================================================================
    '　処　理：初期化
    '　戻　値：0 = 正常
    '          0以外 = エラー
    '　その他：
    '==============================================================================
    Private Function MyInitialize(ByVal PI_CanEdit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless every step finishes. Exit Try leaves it at -255, with
        ' PO_ErrMsg as set by the helper that failed.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            'ショートカットの設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            'コンボボックスの初期化
            If SetStaticCombo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            '部門使用 の設定
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                lblBmnSiyo.Text = "有り"
            Else
                lblBmnSiyo.Text = "無し"
            End If

            '転記区分
            Select Case g_nTenkiKbn
                Case MDL_Main.genmTenkiKbn.Denpyo   '伝票転記
                    lblTenkiKbn.Text = "伝票転記"
                Case MDL_Main.genmTenkiKbn.DayGrp     '日別転記
                    lblTenkiKbn.Text = "日別転記"
                Case MDL_Main.genmTenkiKbn.ToriskGrp         '取引先別転記
                    lblTenkiKbn.Text = "取引先別転記"
                Case MDL_Main.genmTenkiKbn.Gokei       '合計転記
                    lblTenkiKbn.Text = "合計転記"
                ' An unknown posting mode blanks the label.
                Case Else
                    lblTenkiKbn.Text = ""
            End Select

            '請求部分の設定
            With g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
                lblDenkuCd.Text = .DENKU_CD
                lblDenkuRm.Text = .C06_DENKU_RM
                lblDenBnrNm.Text = g_DenBnr(g_nDenBnrIdx).DEN_BNR_NM

                ' Mae is split by C06_MUKE_FUGO: True shows 前受 and False shows 前払. Unknown flags
                ' blank the label.
                Select Case .C06_GENKAKE_FL
                    Case FKDef.genmGenKakeFl.Kake
                        lblGenkakeFl.Text = "掛"
                    Case FKDef.genmGenKakeFl.Cash
                        lblGenkakeFl.Text = "現金"
                    Case FKDef.genmGenKakeFl.Mae
                        If .C06_MUKE_FUGO Then
                            lblGenkakeFl.Text = "前受"
                        Else
                            lblGenkakeFl.Text = "前払"
                        End If
                    Case Else
                        lblGenkakeFl.Text = ""
                End Select
            End With

            '項目情報
            With g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
                '決算
                If .KESSAN_FL = "1" Then
                    ' Only a KESSAN_FL of exactly "1" selects the second entry. Empty or any other
                    ' value selects the first.
                    cboKessanFl.SelectedIndex = 1
                Else
                    cboKessanFl.SelectedIndex = 0
                End If

                '借方セクション
                chkKariBmnFl.Checked = .KARI_BMN_FL
                ' Setting Checked raises CheckedChanged only when the value changes, so each
                ' handler is called directly to apply the lock state even when the stored flag
                ' matches the current one. For 部門, the handler clears the code when checked, but
                ' the stored code is written after it and so stays in the locked box.
                chkKariBmnFl_CheckedChanged(chkKariBmnFl, Nothing)
                txtKariBmnCd.Text = .KARI_BMN
                txtKariKmkCd.Text = .KARI_KMK

                chkKariHjoFl.Checked = .KARI_HJO_FL
                chkKariHjoFl_CheckedChanged(chkKariHjoFl, Nothing)
                txtKariHjoCd.Text = .KARI_HJO

                chkKariBunFl.Checked = .KARI_BUN_FL
                chkKariBunFl_CheckedChanged(chkKariBunFl, Nothing)
                txtKariBunKmkCd1.Text = .KARI_BUN_KMK1
                txtKariBunKmkCd2.Text = .KARI_BUN_KMK2

                '貸方セクション
                chkKasiBmnFl.Checked = .KASI_BMN_FL
                chkKasiBmnFl_CheckedChanged(chkKasiBmnFl, Nothing)
                txtKasiBmnCd.Text = .KASI_BMN
                txtKasiKmkCd.Text = .KASI_KMK

                chkKasiHjoFl.Checked = .KASI_HJO_FL
                chkKasiHjoFl_CheckedChanged(chkKasiHjoFl, Nothing)
                txtKasiHjoCd.Text = .KASI_HJO

                chkKasiBunFl.Checked = .KASI_BUN_FL
                chkKasiBunFl_CheckedChanged(chkKasiBunFl, Nothing)
                txtKasiBunKmkCd1.Text = .KASI_BUN_KMK1
                txtKasiBunKmkCd2.Text = .KASI_BUN_KMK2

                '摘要
                txtTekiyou.Text = .TEKIYOU
            End With

            '20160901　部門のチェックボックスとコード欄は使用可否により処理を行う（20161212）項目が非表示のため日付は外した
            '        ↓
            If FK01.gunySIWAKE_BMN <> FKDef.genmSiwakeBmn.Ari Then
                ' When departments are not used, this overrides whatever was loaded. Both
                ' department flags and codes are cleared, disabled and hidden.
                chkKariBmnFl.Checked = False
                chkKariBmnFl.Enabled = False
                chkKariBmnFl.Visible = False
                txtKariBmnCd.Text = ""
                txtKariBmnCd.Enabled = False
                txtKariBmnCd.Visible = False

                chkKasiBmnFl.Checked = False
                chkKasiBmnFl.Enabled = False
                chkKasiBmnFl.Visible = False
                txtKasiBmnCd.Text = ""
                txtKasiBmnCd.Enabled = False
                txtKasiBmnCd.Visible = False
            End If
            '20160901
            '        ↑

            Dim bVisibleHjo As Boolean = True
            Dim bVisibleBmn As Boolean = True
            Dim bKasiVisibleBun As Boolean = True
            Dim bVisibleBun As Boolean = True

            ' Only 日別 and 合計 posting narrow the layout; every other mode keeps all four flags
            ' True.
            Select Case g_nTenkiKbn
                Case MDL_Main.genmTenkiKbn.DayGrp, MDL_Main.genmTenkiKbn.Gokei
                    With g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
                        ' Example: 日別 with code "610" gives SetHjoVisible(True, False, True,
                        ' False). 日別 with "510" gives all four False.
                        Select Case .DENKU_CD.Trim
                            Case "610", "611", "613", "614", "680", "681", "683", "684", _
                                "310", "311", "313", "314", "380", "381", "383", "384"
                                bVisibleBmn = False
                                bVisibleBun = False
                            Case Else
                                bVisibleHjo = False
                                bVisibleBmn = False
                                bKasiVisibleBun = False
                                bVisibleBun = False
                        End Select
                    End With
            End Select

            'ここまで明細粒度と伝区によって表示するレイアウトを決める
            SetHjoVisible(bVisibleHjo, bVisibleBmn, bKasiVisibleBun, bVisibleBun)

            '伝区による「分類科目」レイアウト設定
            Dim enmDispKari As enmBunKmkDisp = enmBunKmkDisp.None
            Dim enmTyp As enmBunKmkType = enmBunKmkType.None
            With g_DenBnr(g_nDenBnrIdx).KmkLst(g_nKmkLstIdx)
                ' Unlike the check above, the code is compared without Trim, so a padded code
                ' matches no case and keeps None for both values.
                Select Case .DENKU_CD
                    Case "610", "613", "680", "683" '--- 仮受 ---
                        enmDispKari = enmBunKmkDisp.Kari
                        enmTyp = enmBunKmkType.Koza
                    Case "310", "313", "380", "383" '--- 仮払 ---
                        enmDispKari = enmBunKmkDisp.Kasi
                        enmTyp = enmBunKmkType.Koza
                    ' 売掛金 codes set nothing in any posting mode, so they pass None to
                    ' SetBunKmkVisible just as unlisted codes do.
                    Case "510", "513", "961", "991", "520", "523", "971", "530", "533", "981", "992"
                        '--- 売掛金 ---
                        Select Case g_nTenkiKbn
                            Case MDL_Main.genmTenkiKbn.Denpyo, MDL_Main.genmTenkiKbn.ToriskGrp  '伝票、取引先別
                                '何もしない
                            Case Else '伝区無し、日別、合計
                                '何もしない
                        End Select
                    Case "110", "113", "965", "995", "120", "123", "975", "130", "133", "985", "996"
                        '--- 前受金 ---
                        enmDispKari = enmBunKmkDisp.Kari
                        enmTyp = enmBunKmkType.SirKakou
                    Case "111", "112", "121", "122", "131", "132"
                        '--- 前払金 ---
                        enmDispKari = enmBunKmkDisp.Kasi
                        enmTyp = enmBunKmkType.SirKakou
                End Select
            End With
            SetBunKmkVisible(enmDispKari, enmTyp)

            'ボタンの設定
            btnOk.Enabled = False

            'チェックボックス変更時
            'フォーカス取得・喪失時
            'テキスト変更時
            InitChildCtrlModified(pnlKmk)

            '更新権限設定
            m_CanEdit = PI_CanEdit
            ' Without edit rights every child of pnlKmk is disabled. This happens after loading,
            ' so the values are still shown.
            If m_CanEdit = False Then
                SetChildCtrlEnabled(pnlKmk, False)
            End If

            ' 0 is reached only after every step above has run without an exception.
            MyInitialize = 0

        Catch ex As Exception
            ' Frame 0 names this method, so the message points at MyInitialize within this class.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf _
                        & (New StackTrace).GetFrame(0).GetMethod.Name
        End Try
    End Function

End Class
