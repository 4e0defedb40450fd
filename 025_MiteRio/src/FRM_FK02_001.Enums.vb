' Holds the form's private column-index and option enums, plus two routines that set up paired
' checkboxes from integer bit flags. InitSyokeihiChk and InitGaikokuChk follow the same steps.
' They choose the checked state from a caller value, or from a stored initial value when the
' caller passes zero. They then re-enable both boxes and lock the ones whose bits are set. Bit 1
' always maps to the first box of the pair and bit 2 to the second.
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数定義（タブ）"

    ''' <summary>
    ''' Members take default values from 0, so Cd is 0, Km is 1 and Nm is 2.
    ''' </summary>
    Private Enum enmAimai
        Cd
        Km
        Nm
    End Enum

    ''' <summary>
    ''' Fukumu is 0 and Hajimaru is 1.
    ''' </summary>
    Private Enum enmBasyo
        Fukumu
        Hajimaru
    End Enum

    ''' <summary>
    ''' ColEnd takes the value equal to the number of members before it: 2 here, and 5 in enmChokuso
    ''' and enmNounyu.
    ''' </summary>
    Private Enum enmBusyo
        Cd
        Nm
        ColEnd
    End Enum

    Private Enum enmChokuso
        Cd
        Nm1
        Nm2
        SirskCd
        SirskRm
        ColEnd
    End Enum

    Private Enum enmHin
        Cd
        Km
        Nm
        Nm2
        ColEnd
    End Enum

    Private Enum enmKoza
        Cd
        Nm
        KozaSyuNm
        Kanameigi
        ColEnd
    End Enum

    Private Enum enmNounyu
        Cd
        Nm1
        Nm2
        TokskCd
        TokskRm
        ColEnd
    End Enum

    Private Enum enmSeqsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmSihsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmSirsk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    ''' <summary>
    ''' Cd is 0 and Km is 1.
    ''' </summary>
    Private Enum enmSort
        Cd
        Km
    End Enum

    ''' <summary>
    ''' Asc is 0 and Desc is 1.
    ''' </summary>
    Private Enum enmSortType
        Asc
        Desc
    End Enum

    Private Enum enmSoufu
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmTeki
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmToksk
        Cd
        Km
        Nm1
        Nm2
        ColEnd
    End Enum

    Private Enum enmUnsou
        Cd
        Nm
        ColEnd
    End Enum

#End Region

    ''' <summary>
    ''' 消費計上伝票区分の初期表示
    ''' </summary>
    ''' <param name="PI_CheckOn"></param>
    ''' <param name="PI_LockOn"></param>
    ''' <remarks></remarks>
    Private Sub InitSyokeihiChk(ByVal PI_CheckOn As Integer, ByVal PI_LockOn As Integer)

        ' Only the Ari setting of the option shows the panel and applies the check and lock flags;
        ' any other value takes the hidden branch.
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            lblSyokeihiTitle.Visible = True
            pnlSyokeihi.Visible = True

            ' A zero PI_CheckOn means no caller choice, so the stored m_init_SYOKEIHI_FL_CheckOn
            ' value decides. A zero stored value checks both boxes.
            If PI_CheckOn = 0 Then
                '==画面初期表示の場合
                If m_init_SYOKEIHI_FL_CheckOn = 0 Then
                    Me.chkSyokeihiOff.Checked = True
                    Me.chkSyokeihiOn.Checked = True
                Else
                    Me.chkSyokeihiOff.Checked = False
                    Me.chkSyokeihiOn.Checked = False
                    If (m_init_SYOKEIHI_FL_CheckOn And 1) > 0 Then
                        Me.chkSyokeihiOff.Checked = True
                    End If
                    If (m_init_SYOKEIHI_FL_CheckOn And 2) > 0 Then
                        Me.chkSyokeihiOn.Checked = True
                    End If
                End If
            Else
                ' Both boxes are cleared first and then set per bit. For example, PI_CheckOn = 2
                ' leaves only chkSyokeihiOn checked, and 3 checks both.
                Me.chkSyokeihiOff.Checked = False
                Me.chkSyokeihiOn.Checked = False
                If (PI_CheckOn And 1) > 0 Then
                    Me.chkSyokeihiOff.Checked = True
                End If
                If (PI_CheckOn And 2) > 0 Then
                    Me.chkSyokeihiOn.Checked = True
                End If
            End If

            '== 活性化・背景色；クリア
            Me.chkSyokeihiOff.Enabled = True
            ' Both boxes are re-enabled and their colour is reset before locking, so a lock from
            ' an earlier call does not carry over when the new PI_LockOn clears that bit.
            Me.chkSyokeihiOff.BackColor = Color.Transparent
            Me.chkSyokeihiOn.Enabled = True
            Me.chkSyokeihiOn.BackColor = Color.Transparent

            '== ロック設定
            If PI_LockOn <> 0 Then
                ' Bit 1 locks chkSyokeihiOff and bit 2 locks chkSyokeihiOn. For example, PI_LockOn
                ' = 3 disables both and gives them the locked background colour.
                If (PI_LockOn And 1) > 0 Then
                    Me.chkSyokeihiOff.Enabled = False
                    Me.chkSyokeihiOff.BackColor = CtlDef.lockedBackColor
                End If
                If (PI_LockOn And 2) > 0 Then
                    Me.chkSyokeihiOn.Enabled = False
                    Me.chkSyokeihiOn.BackColor = CtlDef.lockedBackColor
                End If
            End If
        Else
            ' While hidden, both boxes are still left checked, and PI_CheckOn and PI_LockOn are
            ' ignored.
            lblSyokeihiTitle.Visible = False
            pnlSyokeihi.Visible = False
            chkSyokeihiOff.Checked = True
            chkSyokeihiOn.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' 外国区分チェックの初期表示
    ''' </summary>
    ''' <param name="PI_CheckOn"></param>
    ''' <param name="PI_LockOn"></param>
    ''' <remarks></remarks>
    Private Sub InitGaikokuChk(ByVal PI_CheckOn As Integer, ByVal PI_LockOn As Integer)

        ' Unlike InitSyokeihiChk, no option is checked here, so the pair is always shown.
        lblGaikoku.Visible = True
        pnlGaikoku.Visible = True


        ' This uses the same decoding as InitSyokeihiChk, with m_init_GAIKOKU_FL_CheckOn as the
        ' fallback. Bit 1 maps to chkGaikoku_No and bit 2 to chkGaikoku_Yes, so PI_CheckOn = 1
        ' checks only chkGaikoku_No.
        If PI_CheckOn = 0 Then
            '==画面初期表示の場合
            If m_init_GAIKOKU_FL_CheckOn = 0 Then
                Me.chkGaikoku_No.Checked = True
                Me.chkGaikoku_Yes.Checked = True
            Else
                Me.chkGaikoku_No.Checked = False
                Me.chkGaikoku_Yes.Checked = False
                If (m_init_GAIKOKU_FL_CheckOn And 1) > 0 Then
                    Me.chkGaikoku_No.Checked = True
                End If
                If (m_init_GAIKOKU_FL_CheckOn And 2) > 0 Then
                    Me.chkGaikoku_Yes.Checked = True
                End If
            End If

        Else
            Me.chkGaikoku_No.Checked = False
            Me.chkGaikoku_Yes.Checked = False
            If (PI_CheckOn And 1) > 0 Then
                Me.chkGaikoku_No.Checked = True
            End If
            If (PI_CheckOn And 2) > 0 Then
                Me.chkGaikoku_Yes.Checked = True
            End If
        End If

        '== 活性化・背景色；クリア
        Me.chkGaikoku_No.Enabled = True
        ' This reset must come before the lock step so that only the bits in the current PI_LockOn
        ' stay locked.
        Me.chkGaikoku_No.BackColor = Color.Transparent
        Me.chkGaikoku_Yes.Enabled = True
        Me.chkGaikoku_Yes.BackColor = Color.Transparent

        '== ロック設定
        If PI_LockOn <> 0 Then
            ' For example, PI_LockOn = 2 disables only chkGaikoku_Yes and leaves chkGaikoku_No
            ' editable.
            If (PI_LockOn And 1) > 0 Then
                Me.chkGaikoku_No.Enabled = False
                Me.chkGaikoku_No.BackColor = CtlDef.lockedBackColor
            End If
            If (PI_LockOn And 2) > 0 Then
                Me.chkGaikoku_Yes.Enabled = False
                Me.chkGaikoku_Yes.BackColor = CtlDef.lockedBackColor
            End If
        End If

    End Sub

End Class
