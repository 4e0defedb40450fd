' Handles input on a dialog with paired Kari and Kasi code fields (Bmn, Kmk, Hjo and two split Kmk
' boxes each). Every code text box uses one key pattern: Enter moves focus forward, and F4 or
' Space opens ShowCdSansyo with a code-kind constant. Each check box toggles whether its paired
' boxes are editable, clears them when it locks them, and then calls ChangeOkBtnStateToCanUse so
' the OK button follows the new state. SetShortcutsAll and SetStaticCombo are setup helpers that
' return 0 on success, or -255 with a message in PO_ErrMsg on an exception. SetHjoVisible and
' SetBunKmkVisible hide or show whole field groups, and SetBunKmkVisible also rebuilds the
' m_BunKmkSetumei strings for the side it shows.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    '**********************************************************************************
    '変数定義部
    '**********************************************************************************

    Private Sub txtKariBmnCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBmnCd.KeyDown
        ' Enter is marked handled so the box does no further processing of it. Focus then moves
        ' with forward, tab-stop-only, nested and wrap all True, so leaving the last tab stop
        ' wraps to the first. F4 and Space both open the lookup for C_CD_BMN and write the choice
        ' into this box.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBmnCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKariBmnCd, C_CD_BMN)
        End Select
    End Sub

    Private Sub chkKasiBmnFl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKasiBmnFl.CheckedChanged

        ' A checked box means no Kasi Bmn code is used. The text is cleared before the box is
        ' locked so no stale code stays in a field the user can no longer edit. Unchecking only
        ' unlocks it, so the box stays empty until something is typed.
        If Me.chkKasiBmnFl.Checked = True Then
            Me.txtKasiBmnCd.Text = ""
            Me.txtKasiBmnCd.ReadOnly = True
        Else
            Me.txtKasiBmnCd.ReadOnly = False
        End If

        ' Runs after either branch, so the OK button is re-evaluated on every toggle, including
        ' toggles made from code.
        ChangeOkBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Same key pattern as the Kari Bmn box: Enter advances focus with wrap, and F4 or Space opens
    ''' the C_CD_BMN lookup.
    ''' </summary>
    Private Sub txtKasiBmnCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBmnCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBmnCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKasiBmnCd, C_CD_BMN)
        End Select
    End Sub

    ''' <summary>
    ''' Kmk boxes use the same pattern, but the lookup is called with C_CD_KMK instead of C_CD_BMN.
    ''' </summary>
    Private Sub txtKariKmkCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariKmkCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariKmkCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKariKmkCd, C_CD_KMK)
        End Select
    End Sub

    Private Sub txtKasiKmkCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiKmkCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiKmkCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKasiKmkCd, C_CD_KMK)
        End Select
    End Sub

    Private Sub chkKariHjoFl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKariHjoFl.CheckedChanged

        ' When g_nTenkiKbn is Gokei or DayGrp, the check box leaves the Hjo box's text and
        ' ReadOnly state untouched, and only the OK-button refresh below runs. Any other value
        ' applies the usual rule: checked clears and locks, unchecked unlocks.
        Select Case g_nTenkiKbn

            Case genmTenkiKbn.Gokei, genmTenkiKbn.DayGrp
                '何もしない

            Case Else
                If Me.chkKariHjoFl.Checked = True Then
                    Me.txtKariHjoCd.Text = ""
                    Me.txtKariHjoCd.ReadOnly = True
                Else
                    Me.txtKariHjoCd.ReadOnly = False
                End If

        End Select

        ChangeOkBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Hjo boxes open the lookup with C_CD_HJO.
    ''' </summary>
    Private Sub txtKariHjoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariHjoCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariHjoCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKariHjoCd, C_CD_HJO)
        End Select
    End Sub

    Private Sub chkKasiHjoFl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKasiHjoFl.CheckedChanged

        ' Mirrors the Kari Hjo handler. Gokei and DayGrp skip the lock and clear step, and every
        ' other g_nTenkiKbn value locks and clears the Kasi Hjo box when checked.
        Select Case g_nTenkiKbn

            Case genmTenkiKbn.Gokei, genmTenkiKbn.DayGrp
                '何もしない

            Case Else
                If Me.chkKasiHjoFl.Checked = True Then
                    Me.txtKasiHjoCd.Text = ""
                    Me.txtKasiHjoCd.ReadOnly = True
                Else
                    Me.txtKasiHjoCd.ReadOnly = False
                End If

        End Select

        ChangeOkBtnStateToCanUse()

    End Sub

    Private Sub txtKasiHjoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiHjoCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiHjoCd, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKasiHjoCd, C_CD_HJO)
        End Select
    End Sub

    Private Sub chkKariBunFl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKariBunFl.CheckedChanged

        ' The polarity is the reverse of the Bmn and Hjo check boxes. Here checked unlocks both
        ' split boxes, and unchecked clears and locks both. Both boxes always change together, so
        ' one can never be editable while the other is locked.
        If Me.chkKariBunFl.Checked = True Then
            Me.txtKariBunKmkCd1.ReadOnly = False
            Me.txtKariBunKmkCd2.ReadOnly = False
        Else
            Me.txtKariBunKmkCd1.Text = ""
            Me.txtKariBunKmkCd1.ReadOnly = True
            Me.txtKariBunKmkCd2.Text = ""
            Me.txtKariBunKmkCd2.ReadOnly = True
        End If

        ChangeOkBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Both split boxes look up Kmk codes (C_CD_KMK), like the plain Kmk box.
    ''' </summary>
    Private Sub txtKariBunKmkCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBunKmkCd1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBunKmkCd1, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKariBunKmkCd1, C_CD_KMK)
        End Select
    End Sub

    Private Sub txtKariBunKmkCd2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBunKmkCd2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBunKmkCd2, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKariBunKmkCd2, C_CD_KMK)
        End Select
    End Sub

    Private Sub chkKasiBunFl_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKasiBunFl.CheckedChanged

        ' Same inverted rule as the Kari side: checked opens both Kasi split boxes, unchecked
        ' empties and locks them.
        If Me.chkKasiBunFl.Checked = True Then
            Me.txtKasiBunKmkCd1.ReadOnly = False
            Me.txtKasiBunKmkCd2.ReadOnly = False
        Else
            Me.txtKasiBunKmkCd1.Text = ""
            Me.txtKasiBunKmkCd1.ReadOnly = True
            Me.txtKasiBunKmkCd2.Text = ""
            Me.txtKasiBunKmkCd2.ReadOnly = True
        End If

        ChangeOkBtnStateToCanUse()

    End Sub

    ''' <summary>
    ''' Same Enter and lookup pattern, using C_CD_KMK.
    ''' </summary>
    Private Sub txtKasiBunKmkCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBunKmkCd1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBunKmkCd1, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKasiBunKmkCd1, C_CD_KMK)
        End Select
    End Sub

    Private Sub txtKasiBunKmkCd2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBunKmkCd2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBunKmkCd2, True, True, True, True)
            Case Keys.F4, Keys.Space
                Call ShowCdSansyo(Me.txtKasiBunKmkCd2, C_CD_KMK)
        End Select
    End Sub
    '**********************************************************************************
    '処理名　：[OK]ボタンの処理
    '
    '関数名　：btnOk_Click
    ''' <summary>
    '''     [OK]ボタンクリック処理 </summary>
    '**********************************************************************************
    Private Sub btnOk_Click(sender As Object, e As System.EventArgs) Handles btnOk.Click

        '更新処理
        SubOkSyori()

    End Sub
    '**********************************************************************************
    '処理名　：[戻る]ボタンの処理
    '
    '関数名　：btnCancel_Click
    ''' <summary>
    '''     [戻る]ボタンクリック処理 </summary>
    '**********************************************************************************
    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click

        'フォームを閉じる
        Me.Close()

    End Sub
    '**********************************************************************************
    '処理名　：ショートカット設定(全体)
    '
    '関数名　：SetShortcutsAll
    ''' <summary>
    '''     ショートカット設定(全体)</summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ返却用 </param>
    ''' <returns>     0   ： 設定処理正常終了
    '''               0以外: 設定処理異常終了</returns>
    '**********************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' The list is never filled, so SetShortcuts always receives an empty array, and the Clear
        ' call has nothing to remove.
        Dim lstDeleteKeys = New List(Of String)
        ' -255 is returned only when the Try block throws before reaching intRtn = 0.
        Dim intRtn As Integer = -255

        Try
            ' The message is reset first so that a caller seeing 0 also sees an empty message.
            PO_ErrMsg = ""
            lstDeleteKeys.Clear()
            'CtlDef.SetShortcutsに設定を委譲
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, lstDeleteKeys.ToArray, True)
            intRtn = 0
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself, so the message ends with
            ' this class name and method name, separated by line breaks.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                      vbCrLf & vbCrLf & _
                      sf.GetMethod().ReflectedType.ToString & _
                      vbCrLf & _
                      sf.GetMethod().Name
        Finally
        End Try

        ' 0 means shortcuts were applied, and -255 means PO_ErrMsg holds the exception text.
        Return intRtn

    End Function
    '**********************************************************************************
    '処理名　：コンボボックスに静的リストを設定する関数
    '
    '関数名　：SetStaticCombo
    ''' <summary>
    '''     コンボボックスに静的リストを設定する関数</summary>
    ''' <param name="PO_ErrMsg">   エラーメッセージ返却用 </param>
    ''' <returns>     0   ： 設定処理正常終了
    '''               0以外: 設定処理異常終了</returns>
    '**********************************************************************************
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Same convention as SetShortcutsAll: -255 unless the list setup completes.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Existing items are removed first so that calling this again does not duplicate the
            ' two entries.
            With cboKessanFl
                'すでに登録されたアイテムを削除する
                .Items.Clear()

                ' The second argument for 通常 is a single space, not an empty string, so any code
                ' comparing the selected value must match " ", while 決算 carries "1".
                .AddList("通常", " ")
                .AddList("決算", "1")
            End With

            intRtn = 0

        Catch ex As Exception
            ' Builds the same message shape as SetShortcutsAll: the exception text, a blank line,
            ' then the class and method name of this frame.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                      vbCrLf & vbCrLf & _
                      sf.GetMethod().ReflectedType.ToString() & _
                      vbCrLf & _
                          sf.GetMethod().Name
        Finally
        End Try

        Return intRtn

    End Function
    '**********************************************************************************
    '処理名　：補助非表示処理
    '
    '関数名　：SetHjoVisible
    ''' <summary>
    '''     補助非表示処理 </summary>
    '**********************************************************************************
    Private Sub SetHjoVisible(ByVal PI_KariHjoFl_Visible As Boolean, ByVal PI_KariHjo_Visible As Boolean, _
                              ByVal PI_KasiHjoFl_Visible As Boolean, ByVal PI_KasiHjo_Visible As Boolean)

        ' A False flag unchecks, disables and hides its control, or empties its text, so a hidden
        ' field carries no value. A True flag changes nothing, so a control hidden by an earlier
        ' call is not shown again. Setting Checked to False fires chkKariHjoFl_CheckedChanged if
        ' the box was checked, which also refreshes the OK button.
        If PI_KariHjoFl_Visible = False Then
            With Me.chkKariHjoFl
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If
        If PI_KariHjo_Visible = False Then
            With Me.txtKariHjoCd
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If
        ' The title stays visible while either control of the pair is meant to show. For example,
        ' (False, True) hides the check box but keeps the title above the code box, and only
        ' (False, False) hides it.
        Me.lblKariHjo_Title.Visible = PI_KariHjoFl_Visible Or PI_KariHjo_Visible
        If PI_KasiHjoFl_Visible = False Then
            With Me.chkKasiHjoFl
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If
        If PI_KasiHjo_Visible = False Then
            With Me.txtKasiHjoCd
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If
        ' Same rule for the Kasi title: it is hidden only when both Kasi flags are False.
        Me.lblKasiHjo_Title.Visible = PI_KasiHjoFl_Visible Or PI_KasiHjo_Visible

    End Sub
    '**********************************************************************************
    '処理名　：分割科目表示処理
    '
    '関数名　：SetBunKmkVisible
    ''' <summary>
    '''     分割科目表示処理 </summary>
    ''' <param name="PI_Disp">   表示位置(借方,貸方)区分</param>
    ''' <param name="PI_Type">     ヘッダタイトル区分</param>
    '**********************************************************************************
    Private Sub SetBunKmkVisible(ByVal PI_Disp As enmBunKmkDisp, ByVal PI_Type As enmBunKmkType)

        '補足説明変数の初期化
        m_BunKmkSetumei.Initialize()

        ' Initialize runs first, so the side that is not shown, and any unknown PI_Type, keeps the
        ' reset values of m_BunKmkSetumei. Kari shows the Kari split group and clears the Kasi
        ' one, Kasi does the mirror image, and any other PI_Disp hides and clears both groups.
        Select Case PI_Disp

            Case enmBunKmkDisp.Kari
                ' Showing a group sets only Visible and Enabled. ReadOnly on the split boxes stays
                ' whatever chkKariBunFl_CheckedChanged last set, so an unchecked group still
                ' appears locked.
                With Me.lblKariBunKmk_Title
                    .Visible = True
                End With
                With Me.chkKariBunFl
                    .Enabled = True
                    .Visible = True
                End With
                With Me.txtKariBunKmkCd1
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Visible = True
                End With
                With Me.txtKariBunKmkCd2
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Visible = True
                End With

                ' PI_Type chooses the title texts and the three explanation strings together. For
                ' example, Uri sets all three labels to the C_BUN_KMK_TITLE_URI set and
                ' Kari.BunFl/BunKmk1/BunKmk2 to the URI strings. An unrecognised type blanks the
                ' labels and leaves the strings as reset.
                Select Case PI_Type

                    Case enmBunKmkType.Koza
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kari.BunFl = C_BUN_KMK_SETUMEI_KOZA_FL
                        m_BunKmkSetumei.Kari.BunKmk1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                        m_BunKmkSetumei.Kari.BunKmk2 = C_BUN_KMK_SETUMEI_KOZA_KMK2

                    Case enmBunKmkType.Uri
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kari.BunFl = C_BUN_KMK_SETUMEI_URI_FL
                        m_BunKmkSetumei.Kari.BunKmk1 = C_BUN_KMK_SETUMEI_URI_KMK1
                        m_BunKmkSetumei.Kari.BunKmk2 = C_BUN_KMK_SETUMEI_URI_KMK2

                    Case enmBunKmkType.SirKakou
                        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_SIR
                        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_SIR1
                        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_SIR2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kari.BunFl = C_BUN_KMK_SETUMEI_SIR_FL
                        m_BunKmkSetumei.Kari.BunKmk1 = C_BUN_KMK_SETUMEI_SIR_KMK1
                        m_BunKmkSetumei.Kari.BunKmk2 = C_BUN_KMK_SETUMEI_SIR_KMK2

                    Case Else
                        Me.lblKariBunKmk_Title.Text = ""
                        Me.lblKariBunKmk_SubTitle1.Text = ""
                        Me.lblKariBunKmk_SubTitle2.Text = ""
                End Select

                ' The opposite side is cleared as well as hidden. If chkKasiBunFl was checked,
                ' setting Checked to False raises its handler, which empties and locks both Kasi
                ' split boxes and refreshes the OK button before the lines below repeat the
                ' clearing.
                With Me.lblKasiBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With Me.chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtKasiBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With Me.txtKasiBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

            ' Mirror of the Kari case: the Kari split group is cleared, unchecked and hidden
            ' first, and then the Kasi group is shown.
            Case enmBunKmkDisp.Kasi
                With Me.lblKariBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                ' Unchecking here can raise chkKariBunFl_CheckedChanged, which locks the Kari
                ' split boxes and re-evaluates the OK button.
                With Me.chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtKariBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With Me.txtKariBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

                ' As on the Kari side, only Visible and Enabled are restored. The boxes stay
                ' read-only until chkKasiBunFl is checked.
                With Me.lblKasiBunKmk_Title
                    .Visible = True
                End With
                With Me.chkKasiBunFl
                    .Enabled = True
                    .Visible = True
                End With
                With Me.txtKasiBunKmkCd1
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Visible = True
                End With
                With Me.txtKasiBunKmkCd2
                    .Enabled = True
                    .Visible = True
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Visible = True
                End With

                ' Fills the Kasi labels and m_BunKmkSetumei.Kasi from the same constant sets used
                ' for Kari, so both sides show identical wording for a given PI_Type.
                Select Case PI_Type

                    Case enmBunKmkType.Koza
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kasi.BunFl = C_BUN_KMK_SETUMEI_KOZA_FL
                        m_BunKmkSetumei.Kasi.BunKmk1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                        m_BunKmkSetumei.Kasi.BunKmk2 = C_BUN_KMK_SETUMEI_KOZA_KMK2

                    Case enmBunKmkType.Uri
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kasi.BunFl = C_BUN_KMK_SETUMEI_URI_FL
                        m_BunKmkSetumei.Kasi.BunKmk1 = C_BUN_KMK_SETUMEI_URI_KMK1
                        m_BunKmkSetumei.Kasi.BunKmk2 = C_BUN_KMK_SETUMEI_URI_KMK2

                    Case enmBunKmkType.SirKakou
                        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_SIR
                        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_SIR1
                        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_SIR2

                        '補足説明変数の設定
                        m_BunKmkSetumei.Kasi.BunFl = C_BUN_KMK_SETUMEI_SIR_FL
                        m_BunKmkSetumei.Kasi.BunKmk1 = C_BUN_KMK_SETUMEI_SIR_KMK1
                        m_BunKmkSetumei.Kasi.BunKmk2 = C_BUN_KMK_SETUMEI_SIR_KMK2

                    Case Else
                        Me.lblKasiBunKmk_Title.Text = ""
                        Me.lblKasiBunKmk_SubTitle1.Text = ""
                        Me.lblKasiBunKmk_SubTitle2.Text = ""
                End Select

            ' Any PI_Disp other than Kari or Kasi hides both groups with their labels blanked and
            ' check boxes unchecked. m_BunKmkSetumei then keeps only the values from Initialize.
            Case Else
                With Me.lblKariBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With Me.chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtKariBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With Me.txtKariBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

                With Me.lblKasiBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With Me.chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtKasiBunKmkCd1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With Me.txtKasiBunKmkCd2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With Me.lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

        End Select
    End Sub
End Class
