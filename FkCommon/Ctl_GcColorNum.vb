''' <summary>
''' 数値入力コントロール（GcNumber）。
''' フォーカス時・フォーカスロスト時・ロック時の色をCtlDefの色に切り替える。
''' 入力値がorgMinValue～orgMaxValueの外ならorgInvalidValueActionに従って処理する。
''' </summary>
Public Class Ctl_GcColorNum
    Inherits GcNumber

#Region " GUI変更用 "

    ''' <summary>
    ''' These are color copies loaded once per instance from CtlDef; the Enter, Leave and
    ''' ReadOnlyChanged handlers each pick one pair of them.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

#End Region

#Region " 入力範囲 "

    ''' <summary>
    ''' The defaults span the whole Decimal range, so until orgMinValue or orgMaxValue is set, the
    ''' range test in CheckEnteredValue can never be true.
    ''' </summary>
    Protected m_orgMinValue As Decimal = Decimal.MinValue
    Protected m_orgMaxValue As Decimal = Decimal.MaxValue
    ''' <summary>
    ''' CheckEnteredValue reads this only when an entry falls outside the orgMinValue to orgMaxValue
    ''' range.
    ''' </summary>
    Protected m_orgInvalidValueAction As ValueProcessOption = ValueProcessOption.Clip
    ''' <summary>
    ''' OnKeyDown checks this on every key press; False keeps the normal GcNumber arrow handling.
    ''' </summary>
    Protected m_orgDisableArrowKeys As Boolean = False

    ''' <summary>
    ''' 矢印キーを値の変更に使わず、KeyDownArrowイベントで通知する（一覧の入力等）
    ''' </summary>
    Public Event KeyDownArrow As KeyEventHandler

    ''' <summary>
    ''' 入力可能な最小値
    ''' </summary>
    Public Property orgMinValue() As Decimal
        Get
            Return m_orgMinValue
        End Get
        Set(ByVal Value As Decimal)
            ' The setter only stores the value. It takes effect on the next entry checked by
            ' CheckEnteredValue, and a value already in the control is not rechecked.
            m_orgMinValue = Value
        End Set
    End Property

    ''' <summary>
    ''' 入力可能な最大値
    ''' </summary>
    Public Property orgMaxValue() As Decimal
        Get
            Return m_orgMaxValue
        End Get
        Set(ByVal Value As Decimal)
            m_orgMaxValue = Value
        End Set
    End Property

    ''' <summary>
    ''' 範囲外の値が入力された時の処理（丸める・元に戻す・クリア・そのまま）
    ''' </summary>
    Public Property orgInvalidValueAction() As ValueProcessOption
        Get
            Return m_orgInvalidValueAction
        End Get
        Set(ByVal Value As ValueProcessOption)
            m_orgInvalidValueAction = Value
        End Set
    End Property

    ''' <summary>
    ''' True：矢印キー（↑↓←→）をKeyDownではなくKeyDownArrowで通知し、スピンしない
    ''' </summary>
    Public Property orgDisableArrowKeys() As Boolean
        Get
            Return m_orgDisableArrowKeys
        End Get
        Set(ByVal Value As Boolean)
            m_orgDisableArrowKeys = Value
        End Set
    End Property

#End Region

#Region " 初期表示 "

    Public Sub New()
        MyBase.New()
        Call initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        Call initializeCollections()
    End Sub

    ''' <summary>
    ''' 色をCtlDefから取得する。
    ''' </summary>
    Private Sub initializeCollections()

        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor

    End Sub

#End Region

#Region " 表示イベント "

    Private Sub Ctl_GcColorNum_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Nothing is recolored while ReadOnly, so the locked pair survives focus changes.
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        End If
    End Sub

    Private Sub Ctl_GcColorNum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

    ''' <summary>
    ''' ロック時はサイドボタンを使用不可にし、ロック色にする。解除時はフォーカスの有無で色を戻す。
    ''' </summary>
    Private Sub Ctl_GcColorNum_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReadOnlyChanged
        ' Each side button is enabled exactly when the control is not read-only.
        For w_cnt As Integer = 0 To Me.SideButtons.Count - 1
            Me.SideButtons(w_cnt).Enabled = Not Me.ReadOnly
        Next
        ' The lock takes priority; otherwise Focused chooses the pair that Enter or Leave would
        ' have applied.
        If Me.ReadOnly Then
            Me.ForeColor = m_lockedForeColor
            Me.BackColor = m_lockedBackColor
        ElseIf Me.Focused Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

#End Region

#Region " 書式 "

    ''' <summary>
    ''' 表示書式を設定する（符号・桁区切りの整数部・小数部）。
    ''' </summary>
    ''' <param name="PI_Syosu">小数部の桁数（0は整数のみ）</param>
    ''' <param name="PI_Separator">桁区切り文字（""は区切り無し）</param>
    Public Sub SetDisplayFields(ByVal PI_Syosu As Integer, ByVal PI_Separator As String)

        Dim w_Int As New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        ' A group size of 0 turns grouping off. A size of 3 with separator "," shows 1234567 as
        ' 1,234,567. Only the first character of PI_Separator is used.
        If String.IsNullOrEmpty(PI_Separator) Then
            w_Int.GroupSizes = New Integer() {0}
        Else
            w_Int.GroupSizes = New Integer() {3}
            w_Int.GroupSeparator = PI_Separator.Chars(0)
        End If

        ' The display is rebuilt from scratch in a fixed order: sign, then integer part, then the
        ' decimal separator and decimal part only when PI_Syosu is above zero.
        Me.DisplayFields.Clear()
        Me.DisplayFields.Add(New GrapeCity.Win.Editors.Fields.NumberSignDisplayField())
        Me.DisplayFields.Add(w_Int)
        If PI_Syosu > 0 Then
            Me.DisplayFields.Add(New GrapeCity.Win.Editors.Fields.NumberDecimalSeparatorDisplayField())
            Dim w_Dec As New GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField()
            ' Equal minimum and maximum fix the number of decimals, so PI_Syosu = 2 shows exactly
            ' two decimal digits.
            w_Dec.MinDigits = PI_Syosu
            w_Dec.MaxDigits = PI_Syosu
            Me.DisplayFields.Add(w_Dec)
        End If

        '表示を更新
        Me.Value = Me.Value

    End Sub

    ''' <summary>
    ''' 入力書式を設定する。
    ''' </summary>
    ''' <param name="PI_Seisu">整数部の桁数</param>
    ''' <param name="PI_Syosu">小数部の桁数（0は整数のみ）</param>
    ''' <param name="PI_Separator">桁区切り文字（""は区切り無し）</param>
    Public Sub SetInputFields(ByVal PI_Seisu As Integer, ByVal PI_Syosu As Integer, ByVal PI_Separator As String)

        With Me.Fields
            ' These cap the digits that can be typed in each part; for example, PI_Seisu = 5 with
            ' PI_Syosu = 2 accepts up to 99999.99.
            .IntegerPart.MaxDigits = PI_Seisu
            .DecimalPart.MaxDigits = PI_Syosu
            ' The separator rule is the same as in SetDisplayFields but applies to the editing
            ' fields. The two are independent, so each must be set for grouping to appear in both
            ' states.
            If String.IsNullOrEmpty(PI_Separator) Then
                .IntegerPart.GroupSizes = New Integer() {0}
            Else
                .IntegerPart.GroupSizes = New Integer() {3}
                .IntegerPart.GroupSeparator = PI_Separator.Chars(0)
            End If
        End With

    End Sub

#End Region

#Region " 入力 "

    ''' <summary>
    ''' orgDisableArrowKeysの時、矢印キーはKeyDownArrowで通知する（KeyDownは発生しない）。
    ''' ←→は処理されなければキャレットを動かし、↑↓は値を変えない。
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If m_orgDisableArrowKeys Then
            Select Case e.KeyCode
                ' Arrow keys raise KeyDownArrow and then return without calling MyBase.OnKeyDown,
                ' so KeyDown subscribers never see them and the base arrow handling does not run
                ' for them.
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    RaiseEvent KeyDownArrow(Me, e)
                    ' Up and Down are marked handled after the event, so the value does not spin
                    ' even if a listener left Handled False. Left and Right keep whatever Handled
                    ' value the listener set.
                    If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then e.Handled = True
                    Exit Sub
            End Select
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' 入力値がorgMinValue～orgMaxValueの外ならorgInvalidValueActionに従う。
    ''' </summary>
    Protected Overrides Function CheckEnteredValue(ByVal entered As Decimal?, ByVal previous As Decimal?) As Decimal?
        ' The test uses the org range, not the base MinValue and MaxValue, and an entry with no
        ' value skips it.
        If entered.HasValue AndAlso (entered.Value < m_orgMinValue OrElse entered.Value > m_orgMaxValue) Then
            Select Case m_orgInvalidValueAction
                Case ValueProcessOption.Clip
                    ' This clamps into the range. With orgMinValue 0 and orgMaxValue 100, an entry
                    ' of 150 gives Max(0,150) = 150 and then Min(100,150) = 100; an entry of -5
                    ' gives 0.
                    entered = Math.Min(m_orgMaxValue, Math.Max(m_orgMinValue, entered.Value))
                Case ValueProcessOption.Restore
                    ' The previous value may be empty, in which case the control ends up empty.
                    entered = previous
                Case ValueProcessOption.Clear
                    entered = Nothing
            End Select
        End If
        ' Every path still passes through the base check. An action not listed above leaves the
        ' out-of-range value unchanged before this call.
        Return MyBase.CheckEnteredValue(entered, previous)
    End Function

#End Region

End Class
